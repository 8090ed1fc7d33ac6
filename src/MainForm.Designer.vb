<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mai con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(MainForm))
        rtb = New RichTextBox()
        rtbm = New RichTextBox()
        inizio = New Button()
        BackButton = New Button()
        t = New TextBox()
        t1 = New TextBox()
        t2 = New TextBox()
        t3 = New TextBox()
        t4 = New TextBox()
        t5 = New TextBox()
        porta_cons = New Label()
        t_spieg = New Label()
        val = New Label()
        esercit = New Label()
        conta_es = New Label()
        punti = New Label()
        op = New Label()
        spieg = New Label()
        p = New PictureBox()
        timer = New System.Windows.Forms.Timer(components)
        temporizz = New System.Windows.Forms.Timer(components)
        temporizz2 = New System.Windows.Forms.Timer(components)
        sfondo = New PictureBox()
        OkButton = New Button()
        Timer1 = New System.Windows.Forms.Timer(components)
        Button1 = New Button()
        lin = New PictureBox()
        curs = New PictureBox()
        s1 = New PictureBox()
        s = New PictureBox()
        PrintDialog1 = New PrintDialog()
        PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        stampa = New Button()
        anteprima = New Button()
        PrintPreviewDialog1 = New PrintPreviewDialog()
        t7 = New TextBox()
        l = New Label()
        l1 = New Label()
        l2 = New Label()
        l3 = New Label()
        esatt = New Label()
        c = New Button()
        rtbm2 = New RichTextBox()
        Button2 = New Button()
        ang = New Label()
        CType(p, ComponentModel.ISupportInitialize).BeginInit()
        CType(sfondo, ComponentModel.ISupportInitialize).BeginInit()
        CType(lin, ComponentModel.ISupportInitialize).BeginInit()
        CType(curs, ComponentModel.ISupportInitialize).BeginInit()
        CType(s1, ComponentModel.ISupportInitialize).BeginInit()
        CType(s, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' rtb
        ' 
        rtb.Location = New Point(85, 9)
        rtb.Name = "rtb"
        rtb.Size = New Size(76, 40)
        rtb.TabIndex = 0
        rtb.Text = "rtb"
        rtb.Visible = False
        ' 
        ' rtbm
        ' 
        rtbm.Location = New Point(178, 15)
        rtbm.Name = "rtbm"
        rtbm.Size = New Size(78, 37)
        rtbm.TabIndex = 1
        rtbm.Text = "rtbm"
        rtbm.Visible = False
        ' 
        ' inizio
        ' 
        inizio.Location = New Point(99, 143)
        inizio.Name = "inizio"
        inizio.Size = New Size(66, 38)
        inizio.TabIndex = 4
        inizio.Text = "inizio"
        inizio.UseVisualStyleBackColor = True
        inizio.Visible = False
        ' 
        ' rit
        ' 
        BackButton.Location = New Point(171, 143)
        BackButton.Name = "rit"
        BackButton.Size = New Size(66, 38)
        BackButton.TabIndex = 5
        BackButton.TabStop = False
        BackButton.Text = "rit"
        BackButton.UseVisualStyleBackColor = True
        BackButton.Visible = False
        ' 
        ' t
        ' 
        t.Location = New Point(16, 65)
        t.Name = "t"
        t.Size = New Size(66, 23)
        t.TabIndex = 7
        t.Text = "t"
        t.Visible = False
        ' 
        ' t1
        ' 
        t1.Location = New Point(99, 65)
        t1.Name = "t1"
        t1.Size = New Size(66, 23)
        t1.TabIndex = 8
        t1.Text = "t1"
        t1.Visible = False
        ' 
        ' t2
        ' 
        t2.Location = New Point(190, 65)
        t2.Name = "t2"
        t2.Size = New Size(66, 23)
        t2.TabIndex = 9
        t2.Text = "t2"
        t2.Visible = False
        ' 
        ' t3
        ' 
        t3.Location = New Point(278, 65)
        t3.Name = "t3"
        t3.Size = New Size(66, 23)
        t3.TabIndex = 10
        t3.Text = "t3"
        t3.Visible = False
        ' 
        ' t4
        ' 
        t4.Location = New Point(365, 65)
        t4.Name = "t4"
        t4.Size = New Size(66, 23)
        t4.TabIndex = 11
        t4.Text = "t4"
        t4.Visible = False
        ' 
        ' t5
        ' 
        t5.Location = New Point(453, 65)
        t5.Name = "t5"
        t5.Size = New Size(66, 23)
        t5.TabIndex = 12
        t5.Text = "t5"
        t5.Visible = False
        ' 
        ' porta_cons
        ' 
        porta_cons.BackColor = Color.Transparent
        porta_cons.BorderStyle = BorderStyle.FixedSingle
        porta_cons.Location = New Point(21, 214)
        porta_cons.Name = "porta_cons"
        porta_cons.Size = New Size(62, 29)
        porta_cons.TabIndex = 13
        porta_cons.Text = "porta_cons"
        porta_cons.Visible = False
        ' 
        ' t_spieg
        ' 
        t_spieg.BackColor = Color.Transparent
        t_spieg.BorderStyle = BorderStyle.FixedSingle
        t_spieg.ImageAlign = ContentAlignment.TopLeft
        t_spieg.Location = New Point(91, 214)
        t_spieg.Name = "t_spieg"
        t_spieg.Size = New Size(41, 29)
        t_spieg.TabIndex = 14
        t_spieg.Text = "t_spieg"
        t_spieg.Visible = False
        ' 
        ' val
        ' 
        val.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(128))
        val.BorderStyle = BorderStyle.FixedSingle
        val.Location = New Point(186, 214)
        val.Name = "val"
        val.Size = New Size(35, 29)
        val.TabIndex = 15
        val.Text = "val"
        val.TextAlign = ContentAlignment.MiddleCenter
        val.Visible = False
        ' 
        ' esercit
        ' 
        esercit.BackColor = Color.FromArgb(CByte(255), CByte(128), CByte(0))
        esercit.BorderStyle = BorderStyle.FixedSingle
        esercit.Location = New Point(227, 214)
        esercit.Name = "esercit"
        esercit.Size = New Size(38, 29)
        esercit.TabIndex = 16
        esercit.Text = "esercit"
        esercit.TextAlign = ContentAlignment.MiddleCenter
        esercit.Visible = False
        ' 
        ' conta_es
        ' 
        conta_es.BackColor = Color.Red
        conta_es.BorderStyle = BorderStyle.FixedSingle
        conta_es.Location = New Point(338, 214)
        conta_es.Name = "conta_es"
        conta_es.Size = New Size(50, 29)
        conta_es.TabIndex = 18
        conta_es.Text = "conta_es"
        conta_es.TextAlign = ContentAlignment.MiddleCenter
        conta_es.Visible = False
        ' 
        ' punti
        ' 
        punti.BackColor = Color.Fuchsia
        punti.BorderStyle = BorderStyle.FixedSingle
        punti.Location = New Point(400, 214)
        punti.Name = "punti"
        punti.Size = New Size(32, 29)
        punti.TabIndex = 19
        punti.Text = "120"
        punti.TextAlign = ContentAlignment.MiddleCenter
        punti.Visible = False
        ' 
        ' op
        ' 
        op.BackColor = Color.Lime
        op.BorderStyle = BorderStyle.FixedSingle
        op.Location = New Point(438, 214)
        op.Name = "op"
        op.Size = New Size(29, 29)
        op.TabIndex = 20
        op.Text = "op"
        op.TextAlign = ContentAlignment.MiddleCenter
        op.Visible = False
        ' 
        ' spieg
        ' 
        spieg.BackColor = Color.Transparent
        spieg.BorderStyle = BorderStyle.FixedSingle
        spieg.Location = New Point(141, 214)
        spieg.Name = "spieg"
        spieg.Size = New Size(39, 29)
        spieg.TabIndex = 24
        spieg.Text = "spieg"
        spieg.TextAlign = ContentAlignment.MiddleCenter
        spieg.Visible = False
        ' 
        ' p
        ' 
        p.BackColor = Color.FromArgb(CByte(0), CByte(192), CByte(192))
        p.Location = New Point(21, 263)
        p.Name = "p"
        p.Size = New Size(43, 33)
        p.SizeMode = PictureBoxSizeMode.StretchImage
        p.TabIndex = 25
        p.TabStop = False
        p.Visible = False
        ' 
        ' timer
        ' 
        timer.Interval = 500
        ' 
        ' temporizz
        ' 
        ' 
        ' temporizz2
        ' 
        temporizz2.Interval = 200
        ' 
        ' sfondo
        ' 
        sfondo.Location = New Point(525, 272)
        sfondo.Name = "sfondo"
        sfondo.Size = New Size(44, 33)
        sfondo.SizeMode = PictureBoxSizeMode.StretchImage
        sfondo.TabIndex = 26
        sfondo.TabStop = False
        sfondo.Visible = False
        ' 
        ' ok
        ' 
        OkButton.Location = New Point(29, 140)
        OkButton.Name = "ok"
        OkButton.Size = New Size(67, 43)
        OkButton.TabIndex = 28
        OkButton.Text = "ok"
        OkButton.UseVisualStyleBackColor = True
        OkButton.Visible = False
        ' 
        ' Timer1
        ' 
        ' 
        ' Button1
        ' 
        Button1.BackColor = Color.FromArgb(CByte(0), CByte(192), CByte(0))
        Button1.Location = New Point(12, -1)
        Button1.Name = "Button1"
        Button1.Size = New Size(64, 46)
        Button1.TabIndex = 30
        Button1.Text = "Button1"
        Button1.UseVisualStyleBackColor = False
        Button1.Visible = False
        ' 
        ' lin
        ' 
        lin.Location = New Point(85, 302)
        lin.Name = "lin"
        lin.Size = New Size(47, 33)
        lin.SizeMode = PictureBoxSizeMode.StretchImage
        lin.TabIndex = 33
        lin.TabStop = False
        lin.Visible = False
        ' 
        ' curs
        ' 
        curs.BackColor = Color.FromArgb(CByte(0), CByte(192), CByte(192))
        curs.Image = CType(resources.GetObject("curs.Image"), Image)
        curs.Location = New Point(265, 302)
        curs.Name = "curs"
        curs.Size = New Size(44, 33)
        curs.SizeMode = PictureBoxSizeMode.StretchImage
        curs.TabIndex = 34
        curs.TabStop = False
        curs.Visible = False
        ' 
        ' s1
        ' 
        s1.Location = New Point(209, 302)
        s1.Name = "s1"
        s1.Size = New Size(47, 33)
        s1.SizeMode = PictureBoxSizeMode.StretchImage
        s1.TabIndex = 35
        s1.TabStop = False
        s1.Visible = False
        ' 
        ' s
        ' 
        s.Location = New Point(141, 302)
        s.Name = "s"
        s.Size = New Size(47, 33)
        s.SizeMode = PictureBoxSizeMode.StretchImage
        s.TabIndex = 36
        s.TabStop = False
        s.Visible = False
        ' 
        ' PrintDialog1
        ' 
        PrintDialog1.Document = PrintDocument1
        PrintDialog1.UseEXDialog = True
        ' 
        ' PrintDocument1
        ' 
        ' 
        ' stampa
        ' 
        stampa.Location = New Point(130, 102)
        stampa.Name = "stampa"
        stampa.Size = New Size(66, 38)
        stampa.TabIndex = 37
        stampa.Text = "stampa"
        stampa.UseVisualStyleBackColor = True
        stampa.Visible = False
        ' 
        ' anteprima
        ' 
        anteprima.Location = New Point(209, 99)
        anteprima.Name = "anteprima"
        anteprima.Size = New Size(83, 38)
        anteprima.TabIndex = 38
        anteprima.Text = "anteprima"
        anteprima.UseVisualStyleBackColor = True
        anteprima.Visible = False
        ' 
        ' PrintPreviewDialog1
        ' 
        PrintPreviewDialog1.AutoScrollMargin = New Size(0, 0)
        PrintPreviewDialog1.AutoScrollMinSize = New Size(0, 0)
        PrintPreviewDialog1.ClientSize = New Size(400, 300)
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.Enabled = True
        PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), Icon)
        PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        PrintPreviewDialog1.Visible = False
        ' 
        ' t7
        ' 
        t7.Location = New Point(381, 99)
        t7.Name = "t7"
        t7.Size = New Size(66, 23)
        t7.TabIndex = 40
        t7.Text = "t7"
        t7.TextAlign = HorizontalAlignment.Center
        t7.Visible = False
        ' 
        ' l
        ' 
        l.BorderStyle = BorderStyle.FixedSingle
        l.Location = New Point(485, 110)
        l.Name = "l"
        l.Size = New Size(34, 27)
        l.TabIndex = 41
        l.Text = "l"
        l.Visible = False
        ' 
        ' l1
        ' 
        l1.BorderStyle = BorderStyle.FixedSingle
        l1.Location = New Point(525, 110)
        l1.Name = "l1"
        l1.Size = New Size(34, 27)
        l1.TabIndex = 42
        l1.Text = "l1"
        l1.Visible = False
        ' 
        ' l2
        ' 
        l2.BorderStyle = BorderStyle.FixedSingle
        l2.Location = New Point(565, 110)
        l2.Name = "l2"
        l2.Size = New Size(28, 27)
        l2.TabIndex = 43
        l2.Text = "l2"
        l2.Visible = False
        ' 
        ' l3
        ' 
        l3.BorderStyle = BorderStyle.FixedSingle
        l3.Location = New Point(599, 110)
        l3.Name = "l3"
        l3.Size = New Size(37, 30)
        l3.TabIndex = 44
        l3.Text = "l3"
        l3.Visible = False
        ' 
        ' esatt
        ' 
        esatt.BackColor = Color.Lime
        esatt.BorderStyle = BorderStyle.FixedSingle
        esatt.Location = New Point(271, 214)
        esatt.Name = "esatt"
        esatt.Size = New Size(50, 29)
        esatt.TabIndex = 45
        esatt.TextAlign = ContentAlignment.MiddleCenter
        esatt.Visible = False
        ' 
        ' c
        ' 
        c.Location = New Point(243, 145)
        c.Name = "c"
        c.Size = New Size(66, 38)
        c.TabIndex = 46
        c.TabStop = False
        c.Text = "c"
        c.UseVisualStyleBackColor = True
        c.Visible = False
        ' 
        ' rtbm2
        ' 
        rtbm2.Location = New Point(287, 12)
        rtbm2.Name = "rtbm2"
        rtbm2.Size = New Size(78, 37)
        rtbm2.TabIndex = 47
        rtbm2.Text = "rtbm2"
        rtbm2.Visible = False
        ' 
        ' Button2
        ' 
        Button2.Location = New Point(629, 24)
        Button2.Name = "Button2"
        Button2.Size = New Size(144, 47)
        Button2.TabIndex = 48
        Button2.Text = "Button2"
        Button2.UseVisualStyleBackColor = True
        Button2.Visible = False
        ' 
        ' ang
        ' 
        ang.AutoSize = True
        ang.BorderStyle = BorderStyle.FixedSingle
        ang.Location = New Point(145, 253)
        ang.Name = "ang"
        ang.Size = New Size(29, 17)
        ang.TabIndex = 49
        ang.Text = "ang"
        ang.Visible = False
        ' 
        ' ExerciseForm
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.FromArgb(CByte(0), CByte(192), CByte(192))
        BackgroundImageLayout = ImageLayout.Stretch
        ClientSize = New Size(865, 452)
        Controls.Add(ang)
        Controls.Add(Button2)
        Controls.Add(rtbm2)
        Controls.Add(c)
        Controls.Add(esatt)
        Controls.Add(l3)
        Controls.Add(l2)
        Controls.Add(l1)
        Controls.Add(l)
        Controls.Add(t7)
        Controls.Add(anteprima)
        Controls.Add(stampa)
        Controls.Add(s)
        Controls.Add(s1)
        Controls.Add(curs)
        Controls.Add(lin)
        Controls.Add(Button1)
        Controls.Add(rtbm)
        Controls.Add(rtb)
        Controls.Add(OkButton)
        Controls.Add(sfondo)
        Controls.Add(p)
        Controls.Add(spieg)
        Controls.Add(op)
        Controls.Add(punti)
        Controls.Add(conta_es)
        Controls.Add(esercit)
        Controls.Add(val)
        Controls.Add(t_spieg)
        Controls.Add(porta_cons)
        Controls.Add(t5)
        Controls.Add(t4)
        Controls.Add(t3)
        Controls.Add(t2)
        Controls.Add(t1)
        Controls.Add(t)
        Controls.Add(BackButton)
        Controls.Add(inizio)
        DoubleBuffered = True
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point)
        ForeColor = Color.Black
        FormBorderStyle = FormBorderStyle.None
        Name = "ExerciseForm"
        Text = "rtb"
        CType(p, ComponentModel.ISupportInitialize).EndInit()
        CType(sfondo, ComponentModel.ISupportInitialize).EndInit()
        CType(lin, ComponentModel.ISupportInitialize).EndInit()
        CType(curs, ComponentModel.ISupportInitialize).EndInit()
        CType(s1, ComponentModel.ISupportInitialize).EndInit()
        CType(s, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents rtb As RichTextBox
    Friend WithEvents rtbm As RichTextBox
    Friend WithEvents inizio As Button
    Friend WithEvents BackButton As Button
    Friend WithEvents t As TextBox
    Friend WithEvents t1 As TextBox
    Friend WithEvents t2 As TextBox
    Friend WithEvents t3 As TextBox
    Friend WithEvents t4 As TextBox
    Friend WithEvents t5 As TextBox
    Friend WithEvents porta_cons As Label
    Friend WithEvents t_spieg As Label
    Friend WithEvents val As Label
    Friend WithEvents esercit As Label
    Friend WithEvents conta_es As Label
    Friend WithEvents punti As Label
    Friend WithEvents op As Label
    Friend WithEvents spieg As Label
    Friend WithEvents p As PictureBox
    Friend WithEvents timer As System.Windows.Forms.Timer
    Friend WithEvents temporizz As System.Windows.Forms.Timer
    Friend WithEvents temporizz2 As System.Windows.Forms.Timer
    Friend WithEvents sfondo As PictureBox
    Friend WithEvents OkButton As Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button1 As Button
    Friend WithEvents lin As PictureBox
    Friend WithEvents curs As PictureBox
    Friend WithEvents s1 As PictureBox
    Friend WithEvents s As PictureBox
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents stampa As Button
    Friend WithEvents anteprima As Button
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents t7 As TextBox
    Friend WithEvents l As Label
    Friend WithEvents l1 As Label
    Friend WithEvents l2 As Label
    Friend WithEvents l3 As Label
    Friend WithEvents esatt As Label
    Friend WithEvents c As Button
    Friend WithEvents rtbm2 As RichTextBox
    Friend WithEvents Button2 As Button
    Friend WithEvents ang As Label
End Class
