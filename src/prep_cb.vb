''' <summary>
''' Lays out the next free answer boxes in Cells and shows them. ApplyControlLayout counts the
''' visible boxes among 1 to 80, takes the block that follows them, and fills it from parallel
''' arrays. Heights and tops are scaled by HeightScale, and widths and lefts by rs.
''' PrepareChoices supplies one bold Arial font and a dark grey background, then delegates.
''' </summary>
Module prep_cb
    'prepara la combinazione A-B e D, E-C con le relative caselline o comandi
    Sub p_c(ByVal alt, ByVal larg, ByVal dati, ByVal x, ByVal y, ByVal colorito, ByVal font)
        'esegue solo con un numero di caselline>0, quindi 80 e modificare dove necessario
        Dim alfa = 0
        For CurrentIndex = 1 To 80
            If Cells(CurrentIndex).visible = True Then alfa = alfa + 1
        Next
        ' x fixes the block: with x indexed 0 to 3 and 3 boxes visible, ini is 4 and fine is 7, so
        ' boxes 4 to 7 are set.
        Dim ini = LBound(x) + 1 + alfa, fine = ini + UBound(x)
        ' An array whose length matches x gives each box its own value, indexed by CurrentIndex -
        ' ini; any other length gives every box element 0.
        If UBound(alt) = UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).Height = alt(CurrentIndex - ini) * HeightScale
            Next
        End If
        If UBound(alt) <> UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).Height = alt(0) * HeightScale
            Next
        End If
        If UBound(larg) = UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).Width = larg(CurrentIndex - ini) * rs
            Next
        End If
        If UBound(larg) <> UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).Width = larg(0) * rs
            Next
        End If
        For CurrentIndex = ini To fine
            Cells(CurrentIndex).Left = x(CurrentIndex - ini) * rs
        Next
        If UBound(y) = UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).Top = y(CurrentIndex - ini) * HeightScale
            Next
        End If
        If UBound(y) <> UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).Top = y(0) * HeightScale
            Next
        End If
        ' Colours, fonts and texts are copied unscaled.
        If UBound(colorito) = UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).BackColor = colorito(CurrentIndex - ini)
            Next
        End If
        If UBound(colorito) <> UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).BackColor = colorito(0)
            Next
        End If
        If UBound(font) = UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).Font = font(CurrentIndex - ini)
            Next
        End If
        If UBound(font) <> UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).Font = font(0)
            Next
        End If
        If UBound(dati) = UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).text = dati(CurrentIndex - ini)
            Next
        End If
        If UBound(dati) <> UBound(x) Then
            For CurrentIndex = ini To fine
                Cells(CurrentIndex).text = dati(0)
            Next
        End If
        For CurrentIndex = ini To fine
            Cells(CurrentIndex).Visible = True
        Next
        For CurrentIndex = ini To fine
            Cells(CurrentIndex).Enabled = True
        Next CurrentIndex
    End Sub

    Sub PrepareChoices(ByVal alt, ByVal larg, ByVal x, ByVal y, ByVal car, ByVal dati)
        'per sottoprogramma trovaprimosuf e variante (create per raccoglitore)
        Dim caratt(0) As Font, colorito(0) As Color
        ' For example, car 2 with HeightScale 10 gives 20-point text.
        caratt(0) = New Font("arial", car * HeightScale, FontStyle.Bold)
        colorito(0) = Color.DarkGray
        p_c(alt, larg, dati, x, y, colorito, caratt)
    End Sub
End Module
