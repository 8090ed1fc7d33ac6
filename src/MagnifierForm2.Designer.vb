<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MagnifierForm2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Builds the 100 boxes in a loop instead of one block per box; each one reads its picture
    'from the resource "PictureBoxN.Image", as the sibling forms do, so a real picture can
    'later replace the blank placeholder in MagnifierForm2.resx without touching this code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MagnifierForm2))
        PictureBox1 = New PictureBox()
        PictureBox2 = New PictureBox()
        PictureBox3 = New PictureBox()
        PictureBox4 = New PictureBox()
        PictureBox5 = New PictureBox()
        PictureBox6 = New PictureBox()
        PictureBox7 = New PictureBox()
        PictureBox8 = New PictureBox()
        PictureBox9 = New PictureBox()
        PictureBox10 = New PictureBox()
        PictureBox11 = New PictureBox()
        PictureBox12 = New PictureBox()
        PictureBox13 = New PictureBox()
        PictureBox14 = New PictureBox()
        PictureBox15 = New PictureBox()
        PictureBox16 = New PictureBox()
        PictureBox17 = New PictureBox()
        PictureBox18 = New PictureBox()
        PictureBox19 = New PictureBox()
        PictureBox20 = New PictureBox()
        PictureBox21 = New PictureBox()
        PictureBox22 = New PictureBox()
        PictureBox23 = New PictureBox()
        PictureBox24 = New PictureBox()
        PictureBox25 = New PictureBox()
        PictureBox26 = New PictureBox()
        PictureBox27 = New PictureBox()
        PictureBox28 = New PictureBox()
        PictureBox29 = New PictureBox()
        PictureBox30 = New PictureBox()
        PictureBox31 = New PictureBox()
        PictureBox32 = New PictureBox()
        PictureBox33 = New PictureBox()
        PictureBox34 = New PictureBox()
        PictureBox35 = New PictureBox()
        PictureBox36 = New PictureBox()
        PictureBox37 = New PictureBox()
        PictureBox38 = New PictureBox()
        PictureBox39 = New PictureBox()
        PictureBox40 = New PictureBox()
        PictureBox41 = New PictureBox()
        PictureBox42 = New PictureBox()
        PictureBox43 = New PictureBox()
        PictureBox44 = New PictureBox()
        PictureBox45 = New PictureBox()
        PictureBox46 = New PictureBox()
        PictureBox47 = New PictureBox()
        PictureBox48 = New PictureBox()
        PictureBox49 = New PictureBox()
        PictureBox50 = New PictureBox()
        PictureBox51 = New PictureBox()
        PictureBox52 = New PictureBox()
        PictureBox53 = New PictureBox()
        PictureBox54 = New PictureBox()
        PictureBox55 = New PictureBox()
        PictureBox56 = New PictureBox()
        PictureBox57 = New PictureBox()
        PictureBox58 = New PictureBox()
        PictureBox59 = New PictureBox()
        PictureBox60 = New PictureBox()
        PictureBox61 = New PictureBox()
        PictureBox62 = New PictureBox()
        PictureBox63 = New PictureBox()
        PictureBox64 = New PictureBox()
        PictureBox65 = New PictureBox()
        PictureBox66 = New PictureBox()
        PictureBox67 = New PictureBox()
        PictureBox68 = New PictureBox()
        PictureBox69 = New PictureBox()
        PictureBox70 = New PictureBox()
        PictureBox71 = New PictureBox()
        PictureBox72 = New PictureBox()
        PictureBox73 = New PictureBox()
        PictureBox74 = New PictureBox()
        PictureBox75 = New PictureBox()
        PictureBox76 = New PictureBox()
        PictureBox77 = New PictureBox()
        PictureBox78 = New PictureBox()
        PictureBox79 = New PictureBox()
        PictureBox80 = New PictureBox()
        PictureBox81 = New PictureBox()
        PictureBox82 = New PictureBox()
        PictureBox83 = New PictureBox()
        PictureBox84 = New PictureBox()
        PictureBox85 = New PictureBox()
        PictureBox86 = New PictureBox()
        PictureBox87 = New PictureBox()
        PictureBox88 = New PictureBox()
        PictureBox89 = New PictureBox()
        PictureBox90 = New PictureBox()
        PictureBox91 = New PictureBox()
        PictureBox92 = New PictureBox()
        PictureBox93 = New PictureBox()
        PictureBox94 = New PictureBox()
        PictureBox95 = New PictureBox()
        PictureBox96 = New PictureBox()
        PictureBox97 = New PictureBox()
        PictureBox98 = New PictureBox()
        PictureBox99 = New PictureBox()
        PictureBox100 = New PictureBox()
        Dim boxes As PictureBox() = {
            PictureBox1, PictureBox2, PictureBox3, PictureBox4, PictureBox5, PictureBox6, PictureBox7, PictureBox8, PictureBox9, PictureBox10,
            PictureBox11, PictureBox12, PictureBox13, PictureBox14, PictureBox15, PictureBox16, PictureBox17, PictureBox18, PictureBox19, PictureBox20,
            PictureBox21, PictureBox22, PictureBox23, PictureBox24, PictureBox25, PictureBox26, PictureBox27, PictureBox28, PictureBox29, PictureBox30,
            PictureBox31, PictureBox32, PictureBox33, PictureBox34, PictureBox35, PictureBox36, PictureBox37, PictureBox38, PictureBox39, PictureBox40,
            PictureBox41, PictureBox42, PictureBox43, PictureBox44, PictureBox45, PictureBox46, PictureBox47, PictureBox48, PictureBox49, PictureBox50,
            PictureBox51, PictureBox52, PictureBox53, PictureBox54, PictureBox55, PictureBox56, PictureBox57, PictureBox58, PictureBox59, PictureBox60,
            PictureBox61, PictureBox62, PictureBox63, PictureBox64, PictureBox65, PictureBox66, PictureBox67, PictureBox68, PictureBox69, PictureBox70,
            PictureBox71, PictureBox72, PictureBox73, PictureBox74, PictureBox75, PictureBox76, PictureBox77, PictureBox78, PictureBox79, PictureBox80,
            PictureBox81, PictureBox82, PictureBox83, PictureBox84, PictureBox85, PictureBox86, PictureBox87, PictureBox88, PictureBox89, PictureBox90,
            PictureBox91, PictureBox92, PictureBox93, PictureBox94, PictureBox95, PictureBox96, PictureBox97, PictureBox98, PictureBox99, PictureBox100}
        For Each box As PictureBox In boxes
            CType(box, ComponentModel.ISupportInitialize).BeginInit()
        Next
        SuspendLayout()
        ' 
        ' PictureBox1 to PictureBox100: ten rows of ten, laid out like MagnifierForm1
        ' 
        For i As Integer = 0 To boxes.Length - 1
            Dim box As PictureBox = boxes(i)
            box.BackColor = Color.Transparent
            box.Image = CType(resources.GetObject("PictureBox" & (i + 1) & ".Image"), Image)
            box.Location = New Point(36 + 73 * (i Mod 10), 31 + 64 * (i \ 10))
            box.Name = "PictureBox" & (i + 1)
            box.Size = New Size(67, 49)
            box.SizeMode = PictureBoxSizeMode.Zoom
            box.TabIndex = i
            box.TabStop = False
        Next
        ' 
        ' MagnifierForm2
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(800, 690)
        For i As Integer = boxes.Length - 1 To 0 Step -1
            Controls.Add(boxes(i))
        Next
        Name = "MagnifierForm2"
        Text = "MagnifierForm2"
        For Each box As PictureBox In boxes
            CType(box, ComponentModel.ISupportInitialize).EndInit()
        Next
        ResumeLayout(False)
    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents PictureBox8 As PictureBox
    Friend WithEvents PictureBox9 As PictureBox
    Friend WithEvents PictureBox10 As PictureBox
    Friend WithEvents PictureBox11 As PictureBox
    Friend WithEvents PictureBox12 As PictureBox
    Friend WithEvents PictureBox13 As PictureBox
    Friend WithEvents PictureBox14 As PictureBox
    Friend WithEvents PictureBox15 As PictureBox
    Friend WithEvents PictureBox16 As PictureBox
    Friend WithEvents PictureBox17 As PictureBox
    Friend WithEvents PictureBox18 As PictureBox
    Friend WithEvents PictureBox19 As PictureBox
    Friend WithEvents PictureBox20 As PictureBox
    Friend WithEvents PictureBox21 As PictureBox
    Friend WithEvents PictureBox22 As PictureBox
    Friend WithEvents PictureBox23 As PictureBox
    Friend WithEvents PictureBox24 As PictureBox
    Friend WithEvents PictureBox25 As PictureBox
    Friend WithEvents PictureBox26 As PictureBox
    Friend WithEvents PictureBox27 As PictureBox
    Friend WithEvents PictureBox28 As PictureBox
    Friend WithEvents PictureBox29 As PictureBox
    Friend WithEvents PictureBox30 As PictureBox
    Friend WithEvents PictureBox31 As PictureBox
    Friend WithEvents PictureBox32 As PictureBox
    Friend WithEvents PictureBox33 As PictureBox
    Friend WithEvents PictureBox34 As PictureBox
    Friend WithEvents PictureBox35 As PictureBox
    Friend WithEvents PictureBox36 As PictureBox
    Friend WithEvents PictureBox37 As PictureBox
    Friend WithEvents PictureBox38 As PictureBox
    Friend WithEvents PictureBox39 As PictureBox
    Friend WithEvents PictureBox40 As PictureBox
    Friend WithEvents PictureBox41 As PictureBox
    Friend WithEvents PictureBox42 As PictureBox
    Friend WithEvents PictureBox43 As PictureBox
    Friend WithEvents PictureBox44 As PictureBox
    Friend WithEvents PictureBox45 As PictureBox
    Friend WithEvents PictureBox46 As PictureBox
    Friend WithEvents PictureBox47 As PictureBox
    Friend WithEvents PictureBox48 As PictureBox
    Friend WithEvents PictureBox49 As PictureBox
    Friend WithEvents PictureBox50 As PictureBox
    Friend WithEvents PictureBox51 As PictureBox
    Friend WithEvents PictureBox52 As PictureBox
    Friend WithEvents PictureBox53 As PictureBox
    Friend WithEvents PictureBox54 As PictureBox
    Friend WithEvents PictureBox55 As PictureBox
    Friend WithEvents PictureBox56 As PictureBox
    Friend WithEvents PictureBox57 As PictureBox
    Friend WithEvents PictureBox58 As PictureBox
    Friend WithEvents PictureBox59 As PictureBox
    Friend WithEvents PictureBox60 As PictureBox
    Friend WithEvents PictureBox61 As PictureBox
    Friend WithEvents PictureBox62 As PictureBox
    Friend WithEvents PictureBox63 As PictureBox
    Friend WithEvents PictureBox64 As PictureBox
    Friend WithEvents PictureBox65 As PictureBox
    Friend WithEvents PictureBox66 As PictureBox
    Friend WithEvents PictureBox67 As PictureBox
    Friend WithEvents PictureBox68 As PictureBox
    Friend WithEvents PictureBox69 As PictureBox
    Friend WithEvents PictureBox70 As PictureBox
    Friend WithEvents PictureBox71 As PictureBox
    Friend WithEvents PictureBox72 As PictureBox
    Friend WithEvents PictureBox73 As PictureBox
    Friend WithEvents PictureBox74 As PictureBox
    Friend WithEvents PictureBox75 As PictureBox
    Friend WithEvents PictureBox76 As PictureBox
    Friend WithEvents PictureBox77 As PictureBox
    Friend WithEvents PictureBox78 As PictureBox
    Friend WithEvents PictureBox79 As PictureBox
    Friend WithEvents PictureBox80 As PictureBox
    Friend WithEvents PictureBox81 As PictureBox
    Friend WithEvents PictureBox82 As PictureBox
    Friend WithEvents PictureBox83 As PictureBox
    Friend WithEvents PictureBox84 As PictureBox
    Friend WithEvents PictureBox85 As PictureBox
    Friend WithEvents PictureBox86 As PictureBox
    Friend WithEvents PictureBox87 As PictureBox
    Friend WithEvents PictureBox88 As PictureBox
    Friend WithEvents PictureBox89 As PictureBox
    Friend WithEvents PictureBox90 As PictureBox
    Friend WithEvents PictureBox91 As PictureBox
    Friend WithEvents PictureBox92 As PictureBox
    Friend WithEvents PictureBox93 As PictureBox
    Friend WithEvents PictureBox94 As PictureBox
    Friend WithEvents PictureBox95 As PictureBox
    Friend WithEvents PictureBox96 As PictureBox
    Friend WithEvents PictureBox97 As PictureBox
    Friend WithEvents PictureBox98 As PictureBox
    Friend WithEvents PictureBox99 As PictureBox
    Friend WithEvents PictureBox100 As PictureBox
End Class
