''' <summary>
''' Switches the program between screens using a shared numeric code, n_intervento. partenza runs a
''' fixed list of carica_ loaders, sets the code to -1 and calls comincia. comincia runs inizializza
''' and then calls prep_int on the module that matches the code. ritorno uses the same codes to call
''' ritorno_int on the current module, so the two Select tables have to be kept in step whenever a
''' screen is added or renumbered. inizializza fills the shared colour variables, the scale factors
''' rs, HeightScale, rst and RPV, and the text tables. Codes 1 to 60 also index the contenuto
''' descriptions.
''' </summary>
Module entrata
    ''' <summary>
    ''' Fills contenuto(1) to contenuto(60) with a topic and a learning goal, where index n belongs
    ''' to the module that Case n opens in comincia and ritorno. Index 0 is never written here. Some
    ''' entries repeat word for word, such as 11 and 12 or 26 and 27, so only the index tells
    ''' exercises apart.
    ''' </summary>
    Sub definisci_contenuto()
        contenuto(1) = "Numeri interi Rappresentare con i blocchi aritmetici i numeri  oltre il 1000."
        contenuto(2) = "Numeri interi - Rappresentare con l'abaco i numeri  oltre il 1000."
        contenuto(3) = "Numeri interi - Numerare per 1, 10 100 in modo progressivo e regressivo superando il 1000."
        contenuto(4) = "Scomposizioni - Scomporre  i numeri interi oltre il mille."
        contenuto(5) = "Insiemi -   Rappresentare insiemi disgiunti e congiunti mediante i diagrammi di Venn."
        contenuto(6) = "Problemi - Risolvere problemi con una o due operazioni."
        contenuto(7) = "Problemi - Risolvere problemi con due operazioni."
        contenuto(8) = "Calcolo - Numerare per 10 e per 11"
        contenuto(9) = "Misure di lunghezza - Conoscere i multipli del metro."
        contenuto(10) = "Equivalenze - Eseguire equivalenze tra i multipli del metro."
        contenuto(11) = "Decimi e centesimi - Rappresentare i decimi e i centesimi con tavolette suddivise in 10 e 100 parti."
        contenuto(12) = "Decimi e centesimi - Rappresentare i decimi e i centesimi con tavolette suddivise in 10 e 100 parti."
        contenuto(13) = "Decimi e centesimi - Aggiungere e togliere, ad un numero, un decimo e un centesimo con l'aiuto di tavolette divise in decimi e incentesimi."
        contenuto(14) = "Decimi e centesimi - Rappresentare con l'abaco i numeri decimali"
        contenuto(15) = "I connettivi logici 'e' 'o'. - Usare correttamente i connettivi logici ‘e’ ed ‘o’ nel classificare oggetti secondo due attributi."
        contenuto(16) = "Problemi -  Risolvere problemi con due operazioni."
        contenuto(17) = "Problemi -  Risolvere problemi con due operazioni mediante diagramma."
        contenuto(18) = "Caselline -  Memorizzare le caselline del 6 e del 7 sia in sequenza che saltate."
        contenuto(19) = "Poligoni -  Riconoscere i poligoni convessi e concavi e saperli classificare in base ai numero dei lati."
        contenuto(20) = "Quadrilateri -  Riconoscere i quadrilateri."
        contenuto(21) = "Numeri decimali - Numerare per 0,01 - 0,1 - 1 in modo progressivo e regressivo."
        contenuto(22) = "Numeri decimali - Scomporre i numeri decimali."
        contenuto(23) = "Numeri frazionari - Rappresentare una frazione come parte di una superficie."
        contenuto(24) = "Numeri frazionari - Rappresentare i numeri frazionari cone parte di un insieme di elementi."
        contenuto(25) = "Istogrammi - Saper interpretare e tracciare istogrammi e diagrammi a barre"
        contenuto(26) = "Problemi -  Risolvere problemi con due operazioni mediante diagramma."
        contenuto(27) = "Problemi -  Risolvere problemi con due operazioni mediante diagramma."
        contenuto(28) = "Calcolo - Numerare per 3 -4 -5 - 9 - 30 - 40 ."
        contenuto(29) = "Quadrilateri -  Classificare i quadrilateri."
        contenuto(30) = "Perimetri -  Misurare e calcolare il perimetro di poligoni irregolari."
        contenuto(31) = "Addizioni -  Conoscere la proprietà commutativa - Eseguire addizioni con numeri interi."
        contenuto(32) = "Addizioni -  Eseguire addizioni con numeri decimali."
        contenuto(33) = "Sottrazioni -  Approfondire il concetto di sottrazione."
        contenuto(34) = "Sottrazioni -  Conoscere la proprietà invariantiva della sottrazione e saperla applicare al calcolo orale."
        contenuto(35) = "Istogrammi - Saper interpretare e tracciare istogrammi e diagrammi a barre"
        contenuto(36) = "Problemi -  Risolvere problemi con 3 operazioni."
        contenuto(37) = "Problemi -  Individuare e utilizzare le strutture del rapporto tra peso lordo, peso netto e tara."
        contenuto(38) = "Calcolo - Numerare per 35 - 60 - 100 - 120 - 200 -240."
        contenuto(39) = "Perimetri -  Calcolare il perimetro di un poligono regolare conoscendone il lato e viceversa."
        contenuto(40) = "Angoli -  Saper riconoscere angoli acuti, ottusi, convessi, concavi, retti, piatti e giro."
        contenuto(41) = "Sottrazioni -  Eseguire sottrazioni con i numeri decimali."
        contenuto(42) = "Sottrazioni -  Eseguire sottrazioni con il doppio cambio."
        contenuto(43) = "Frazioni -  Conoscere il concetto di frazione complementare."
        contenuto(44) = "Frazioni -  Riconoscere le frazioni improprie e apparenti."
        contenuto(45) = "Diagrammi di flusso - Completare semplici diagrammi di flusso comprendendo il significato delle più importanti convenzioni grafiche."
        contenuto(46) = "Problemi -  Risolvere problemi relativi a peso netto, peso lordo e tara."
        contenuto(47) = "Problemi - Risolvere problemi aritmetici con due o tre  operazioni individuando le incognite intermedie."
        contenuto(48) = "Caselline -  Memorizzare le caselline del 8 e del 9 sia in sequenza che saltate."
        contenuto(49) = "Angoli -  Saper classificare i vari tipi di angolo (acuto, ottuso, convesso, concavo, retto, piatto, giro)."
        contenuto(50) = "Misure di lunghezza - Conoscere i sottomultipli del metro (dm, cm, mm) e saper eseguire equivalenze."
        contenuto(51) = "Moltiplicazioni -  Cogliere la base logica della moltiplicazione."
        contenuto(52) = "Moltiplicazioni -  Conoscere la proprietà commutativa e distributiva della moltiplicazione."
        contenuto(53) = "Moltiplicazioni -  Eseguire moltiplicazioni con la virgola al moltiplicando e al moltiplicatore."
        contenuto(54) = "Moltiplicazioni -  Eseguire moltiplicazioni con la virgola."
        contenuto(55) = "Probabilità - Comprendere il significato delle parole ' probabile, certo, possibile, impossibile'."
        contenuto(56) = "Problemi - Risolvere problemi aritmetici con due o tre  operazioni individuando le incognite intermedie."
        contenuto(57) = "Problemi -  Conoscere le nozioni di spesa, guadagno, ricavo."
        contenuto(58) = "Caselline -  Memorizzare le caselline del 6, 7, 8, 9."
        contenuto(59) = "Misure di lunghezza - Conoscere i sottomultipli del metro (dm, cm, mm) e saper eseguire equivalenze."
        ' 60 is the highest index set. An exercise with code 61 would need an entry here plus a
        ' Case in both comincia and ritorno.
        contenuto(60) = "Misure di peso - Conoscere i multipli e i sottomultipli del g."
    End Sub
    ''' <summary>
    ''' Runs the whole initialisation on every call, so colours, scale factors and texts are rebuilt
    ''' each time a screen is opened. It then hands control to the prep_int of the module chosen by
    ''' n_intervento, which must already hold the target code.
    ''' </summary>
    Sub comincia()
        ' Running this before the Select means the chosen prep_int starts with the colours, scales
        ' and contenuto texts already assigned.
        inizializza()
        ' There is no Case Else. A code outside -7 to 60, or the missing -4, matches nothing, so
        ' the call returns after initialising without preparing any screen.
        Select Case n_intervento
            Case -7
                int_schede.prep_int()
            Case -6
                int_istr.prep_int()
            Case -5
                int_codice.prep_int()
            Case -3
                int_ri_vis.prep_int()
            Case -2
                int_ob.prep_int()
            Case -1
                ScreenMenu.prep_int()
            Case 0
                ' Code 0 is the one non-negative code with no contenuto entry; definisci_contenuto
                ' starts at index 1.
                ScreenStartPage.prep_int()
            Case 1
                ' From here on, each Case n opens the module described by contenuto(n). For
                ' example, Case 1 goes with the goal text stored in contenuto(1).
                ArithmeticBlockExercises.prep_int()
            Case 2
                ThousandsAbacusExercises.prep_int()
            Case 3
                CountingByOnesTensHundredsExercises.prep_int()
            Case 4
                WholeNumberDecompositionExercises.prep_int()
            Case 5
                SetExercises.prep_int()
            Case 6
                OneOrTwoOperationProblems.prep_int()
            Case 7
                AddThenSubtractProblems.prep_int()
            Case 8
                CountingBy10And11Exercises.prep_int()
            Case 9
                MeasureExercises.prep_int()
            Case 10
                MetreMultipleConversionExercises.prep_int()
            Case 11
                TenthsAndHundredthsExercises.prep_int()
            Case 12
                DecimalReadingWritingExercises.prep_int()
            Case 13
                AddRemoveTenthsHundredthsExercises.prep_int()
            Case 14
                DecimalAbacusExercises.prep_int()
            Case 15
                LogicalConnectiveExercises.prep_int()
            Case 16
                MultiplyFirstProblems.prep_int()
            Case 17
                DiagramIntroductionProblems.prep_int()
            Case 18
                TimesTableExercises.prep_int()
            Case 19
                PolygonExercises.prep_int()
            Case 20
                QuadrilateralRecognitionExercises.prep_int()
            Case 21
                DecimalCountingExercises.prep_int()
            Case 22
                DecimalDecompositionExercises.prep_int()
            Case 23
                SurfaceFractionExercises.prep_int()
            Case 24
                AppleFractionExercise.prep_int()
            Case 25
                BarChartReadingExercises.prep_int()
            Case 26
                MultiplyFirstDiagramProblems.prep_int()
            Case 27
                OperationChoiceDiagramProblems.prep_int()
            Case 28
                CountingBy3To40Exercises.prep_int()
            Case 29
                QuadrilateralClassificationExercises.prep_int()
            Case 30
                GridPerimeterExercises.prep_int()
            Case 31
                CommutativeAdditionExercises.prep_int()
            Case 32
                DecimalAdditionExercises.prep_int()
            Case 33
                SubtractionMeaningProblems.prep_int()
            Case 34
                InvariantPropertyExercises.prep_int()
            Case 35
                BarChartDrawingExercises.prep_int()
            Case 36
                ThreeOperationProblems.prep_int()
            Case 37
                WeighingExercises.prep_int()
            Case 38
                CountingBy35To240Exercises.prep_int()
            Case 39
                PerimeterExercises.prep_int()
            Case 40
                AngleLesson.prep_int()
            Case 41
                ColoringExercises.prep_int()
            Case 42
                SubtractionExercises.prep_int()
            Case 43
                ComplementaryFractionExercises.prep_int()
            Case 44
                FractionExercises.prep_int()
            Case 45
                FlowchartExercises.prep_int()
            Case 46
                GrossNetWeightProblems.prep_int()
            Case 47
                IntermediateUnknownEuroAndLitreProblems.prep_int()
            Case 48
                TimesTableOf8And9Exercises.prep_int()
            Case 49
                AngleClassificationExercises.prep_int()
            Case 50
                MetreSubmultipleExercises.prep_int()
            Case 51
                MultiplicationArrayExercises.prep_int()
            Case 52
                MultiplicationPropertyExercises.prep_int()
            Case 53
                DecimalMultiplicationExercises.prep_int()
            Case 54
                DecimalMultiplicationWithZerosExercises.prep_int()
            Case 55
                ProbabilityExercises.prep_int()
            Case 56
                IntermediateUnknownCountingProblems.prep_int()
            Case 57
                CostProfitRevenueProblems.prep_int()
            Case 58
                TimesTableOf6To9Exercises.prep_int()
            Case 59
                MetricConversionExercises.prep_int()
            Case 60
                ' Case 60 is the last code and lines up with contenuto(60), the final entry set in
                ' definisci_contenuto.
                WeightUnitExercises.prep_int()
        End Select
    End Sub
    ''' <summary>
    ''' Assigns globals shared across screens: the QBColor palette, further colours given as plain
    ''' integer colour values, the screen scale factors, pi, and the text tables. Each call
    ''' overwrites all of them, so any change made elsewhere to these variables or to
    ''' contenuto(1..60) is lost the next time comincia runs.
    ''' </summary>
    Sub inizializza()
        ' QBColor(n) returns the RGB value of entry n in the 16-colour QBasic palette, for n from
        ' 0 to 15.
        nero = QBColor(0)
        blu = QBColor(1)
        verde = QBColor(2)
        ciano = QBColor(3)
        rosso = QBColor(4)
        magenta = QBColor(5)
        giallo_scuro = QBColor(6)
        grigio_chiaro = QBColor(7)
        grigio_scuro = QBColor(8)
        azzurro = QBColor(9)
        verde_chiaro = QBColor(10)
        ciano_chiaro = QBColor(11)
        rosso_chiaro = QBColor(12)
        magenta_chiaro = QBColor(13)
        giallo_chiaro = QBColor(14)
        bianco = QBColor(15)
        ' Colours beyond the 16-entry palette, assigned directly as numeric colour values rather
        ' than through QBColor.
        verde1 = 9170472
        verde2 = 12632064
        rosa = 6194681
        rosa1 = 4945884
        azzurro1 = 16448143
        azzurro2 = 14458702
        viola1 = 16711935
        viola = 14239379
        giallo1 = 715224
        arancio = 33023L
        ' This reassigns nero, so after inizializza it holds Color.Black instead of the QBColor(0)
        ' value set at the top.
        nero = Color.Black
        ' GetSystemMetrics(0) is the primary screen width in pixels, divided by an 800-pixel base.
        ' A 1920-pixel-wide screen gives rs = 2.4.
        rs = GetSystemMetrics(0) / 800
        ' GetSystemMetrics(1) is the screen height, taken against a 600-pixel base. A
        ' 1080-pixel-high screen gives HeightScale = 1.8.
        HeightScale = GetSystemMetrics(1) / 600
        ' rst is the mean of the two scales. On a 1920x1080 screen, (2.4 + 1.8) / 2 = 2.1.
        rst = (rs + HeightScale) / 2
        pigreco = 3.14159265358979
        ' This reads the primary screen's bounds through Windows Forms, while rs and HeightScale
        ' above come from GetSystemMetrics. On a multi-monitor setup both describe the primary
        ' screen.
        Dim larghezza As Integer = Screen.PrimaryScreen.Bounds.Width
        ' Bounds covers the whole display, including any area taken by the taskbar.
        Dim altezza As Integer = Screen.PrimaryScreen.Bounds.Height
        ' The / operator gives a floating-point ratio even though both operands are Integer. The
        ' constant equals 16/9, so a 16:9 screen such as 1920x1080 gives RPV = 1. A 1280x1024
        ' screen has a ratio of 1.25 and gives RPV ≈ 1.42. RPV rises above 1 for screens narrower
        ' than 16:9 and falls below 1 for wider ones.
        RPV = 1.7777777777777777 / (larghezza / altezza)
        ' Texts are loaded last, after every colour and scale factor has been assigned.
        prep_testo.prep_testi()
        definisci_contenuto()
    End Sub
    ''' <summary>
    ''' Start-up entry point. It runs each carica_ loader in this list and only then calls comincia,
    ''' so every loader has finished before the first prep_int runs.
    ''' </summary>
    Sub partenza()
        ' -1 selects ScreenMenu as the first screen shown.
        n_intervento = -1
        carica_ct.carica_80button()
        carica_lt.carica_70label()
        carica_l1_t.carica_label1()
        carica_l2_t.carica_30label2()
        carica_l3_t.carica_label3()
        carica_tt.carica_30textbox()
        carica_t1_t.carica_10textbox1()
        carica_pt.carica_50picturebox()
        carica_p1_t.carica_10picturebox1()
        carica_p2_t.carica_10picturebox2()
        carica_p3_t.carica_picturebox3()
        carica_pat.carica_10panel()
        carica_mag_imm_picturebox.carica_mag_imm()
        carica_sch_ar_picturebox.carica_sch_ar()
        carica_op_t.carica_40_label_op()
        carica_lin_t.carica_10lin()
        carica_elliss_t.carica_10elliss()
        carica_st.carica_20s()
        carica_s1_t.carica_20s1()
        carica_t1_t.carica_10textbox1()
        carica_t2_t.carica_textbox2()
        carica_t3_t.carica_textbox3()
        carica_t4_t.carica_textbox4()
        carica_t5_t.carica_textbox5()
        carica_t6_t.carica_textbox6()
        carica_t7_t.carica_textbox7()
        carica_t8_t.carica_textbox8()
        ' comincia reads the -1 set above, so the first dispatch goes to the same screen that
        ' ritorno would later address with that code.
        comincia()
    End Sub
    ''' <summary>
    ''' Mirrors comincia's dispatch but calls ritorno_int instead of prep_int, and it does not run
    ''' inizializza. It acts on whichever module n_intervento names at the moment of the call. If
    ''' the code has already been changed to another screen, that other module's ritorno_int runs
    ''' instead.
    ''' </summary>
    Sub ritorno()
        ' Uses the same case list as comincia, again with no Case Else, so -4 or any code outside
        ' -7 to 60 does nothing.
        Select Case n_intervento
            Case -7
                int_schede.ritorno_int()
            Case -6
                int_istr.ritorno_int()
            Case -5
                int_codice.ritorno_int()
            Case -3
                int_ri_vis.ritorno_int()
            Case -2
                int_ob.ritorno_int()
            Case -1
                ScreenMenu.ritorno_int()
            Case 0
                ScreenStartPage.ritorno_int()
            Case 1
                ' Case n here must name the same module as Case n in comincia. Otherwise a screen
                ' would be prepared by one module and returned through another.
                ArithmeticBlockExercises.ritorno_int()
            Case 2
                ThousandsAbacusExercises.ritorno_int()
            Case 3
                CountingByOnesTensHundredsExercises.ritorno_int()
            Case 4
                WholeNumberDecompositionExercises.ritorno_int()
            Case 5
                SetExercises.ritorno_int()
            Case 6
                OneOrTwoOperationProblems.ritorno_int()
            Case 7
                AddThenSubtractProblems.ritorno_int()
            Case 8
                CountingBy10And11Exercises.ritorno_int()
            Case 9
                MeasureExercises.ritorno_int()
            Case 10
                MetreMultipleConversionExercises.ritorno_int()
            Case 11
                TenthsAndHundredthsExercises.ritorno_int()
            Case 12
                DecimalReadingWritingExercises.ritorno_int()
            Case 13
                AddRemoveTenthsHundredthsExercises.ritorno_int()
            Case 14
                DecimalAbacusExercises.ritorno_int()
            Case 15
                LogicalConnectiveExercises.ritorno_int()
            Case 16
                MultiplyFirstProblems.ritorno_int()
            Case 17
                DiagramIntroductionProblems.ritorno_int()
            Case 18
                TimesTableExercises.ritorno_int()
            Case 19
                PolygonExercises.ritorno_int()
            Case 20
                QuadrilateralRecognitionExercises.ritorno_int()
            Case 21
                DecimalCountingExercises.ritorno_int()
            Case 22
                DecimalDecompositionExercises.ritorno_int()
            Case 23
                SurfaceFractionExercises.ritorno_int()
            Case 24
                AppleFractionExercise.ritorno_int()
            Case 25
                BarChartReadingExercises.ritorno_int()
            Case 26
                MultiplyFirstDiagramProblems.ritorno_int()
            Case 27
                OperationChoiceDiagramProblems.ritorno_int()
            Case 28
                CountingBy3To40Exercises.ritorno_int()
            Case 29
                QuadrilateralClassificationExercises.ritorno_int()
            Case 30
                GridPerimeterExercises.ritorno_int()
            Case 31
                CommutativeAdditionExercises.ritorno_int()
            Case 32
                DecimalAdditionExercises.ritorno_int()
            Case 33
                SubtractionMeaningProblems.ritorno_int()
            Case 34
                InvariantPropertyExercises.ritorno_int()
            Case 35
                BarChartDrawingExercises.ritorno_int()
            Case 36
                ThreeOperationProblems.ritorno_int()
            Case 37
                WeighingExercises.ritorno_int()
            Case 38
                CountingBy35To240Exercises.ritorno_int()
            Case 39
                PerimeterExercises.ritorno_int()
            Case 40
                AngleLesson.ritorno_int()
            Case 41
                ColoringExercises.ritorno_int()
            Case 42
                SubtractionExercises.ritorno_int()
            Case 43
                ComplementaryFractionExercises.ritorno_int()
            Case 44
                FractionExercises.ritorno_int()
            Case 45
                FlowchartExercises.ritorno_int()
            Case 46
                GrossNetWeightProblems.ritorno_int()
            Case 47
                IntermediateUnknownEuroAndLitreProblems.ritorno_int()
            Case 48
                TimesTableOf8And9Exercises.ritorno_int()
            Case 49
                AngleClassificationExercises.ritorno_int()
            Case 50
                MetreSubmultipleExercises.ritorno_int()
            Case 51
                MultiplicationArrayExercises.ritorno_int()
            Case 52
                MultiplicationPropertyExercises.ritorno_int()
            Case 53
                DecimalMultiplicationExercises.ritorno_int()
            Case 54
                DecimalMultiplicationWithZerosExercises.ritorno_int()
            Case 55
                ProbabilityExercises.ritorno_int()
            Case 56
                IntermediateUnknownCountingProblems.ritorno_int()
            Case 57
                CostProfitRevenueProblems.ritorno_int()
            Case 58
                TimesTableOf6To9Exercises.ritorno_int()
            Case 59
                MetricConversionExercises.ritorno_int()
            Case 60
                ' A new exercise needs a Case in this table, a matching Case in comincia, and a
                ' contenuto entry at the same index.
                WeightUnitExercises.ritorno_int()
        End Select
    End Sub
End Module
