Module variabili_public
    ''' <summary>
    ''' User32 call that returns the system metric selected by nIndex.
    ''' </summary>
    Public Declare Function GetSystemMetrics Lib "User32" (ByVal nIndex As Integer) As Integer
    Public Declare Function FloodFill Lib "gdi32" Alias "FloodFill" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal crColor As Integer) As Integer

    ''' <summary>
    ''' ANSI form of the kernel32 call, which writes the system directory path into lpBuffer, up to
    ''' nSize characters, and returns its length.
    ''' </summary>
    Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    ''' <summary>
    ''' TextSlotGroup2 and TextSlotGroup3: declared bound 20 gives slots 0 to 20; carica_textbox2 and
    ''' carica_textbox3 fill only 1 to 20, so slot 0 stays Nothing; typed As Object, so calls like
    ''' visible are resolved at run time.
    ''' </summary>
    ''' <summary>
    ''' Each array is sized by its upper bound, so Cells(80) holds 81 slots, indexed 0 to 80. The As
    ''' Object clause types every array listed before it; the arrays after l3_t have no As
    ''' clause and default to Object.
    ''' </summary>
    Public Cells(80), LabelSlots(70), l1_t(50), Line2Cells(90), op_t(100) As Object, l3_t(1000) As Label, pt(170), FirstPanelSlots(10), p2_t(10), p3_t(50), ResultTable(30), TextSlotGroup1(10), TextSlotGroup2(20), TextSlotGroup3(20), TextSlotGroup4(40), TextSlotGroup5(10), TextSlotGroup6(10), Table7Cells(40), t8_t(10), PatternSlots(10), StripLines(30), elliss_t(10)
    Public mag_imm_picturebox(400), sch_ar_picturebox(200)
    Public ShapeSlots(20), Shapes(20)
    ''' <summary>
    ''' iniz and EndIndices each hold 13 entries, 0 to 12, and eserc holds 21.
    ''' </summary>
    Public iniz(12) As Integer, EndIndices(12) As Integer, eserc(20) As Integer
    ''' <summary>
    ''' pagella is a 10 by 100 grid of integers, indexed 0 to 9 and 0 to 99.
    ''' </summary>
    Public contenuto(100) As Object, nomial(9) As String, pagella(9, 99) As Integer, pagella2(59) As String

    Public CLICCX(99), CLICCY(99)
    ''' <summary>
    ''' These shared values link the handlers: each click handler sets sotto_es before calling
    ''' ritorno, and CurrentIndex is also the loop counter in v_mouse_up_mult_im.
    ''' </summary>
    Public CurrentIndex As Integer, SharedIndex As Integer, RowIndex As Integer, rs, HeightScale, rst, pigreco As Object, n_intervento As Integer, salva_int, blocca1, blocca2, ActivityStep, sotto_es, esercx, ult_eserc, modo_reg As Object, salva_voto As Integer, salva_n_int
    Public LastGuess, LastGuessValue, codice_si, identificativo_si As Object, n_identificativo As Integer, n_identificativo_vero, Cont1, cont2, cont3 As Object, num As Integer, AttemptCount As Integer
    Public sotto_sotto_es, fin_sotto_es, conteggio, graf, N_PUNTI, RECIP_X, RECIP_Y, RECIP_RAGGIO, RECIP_ALT, RECIP_RAPP, RECIP_SPESS, RECIP_COLOR_A, RPV, nero, blu, verde, ciano, rosso, magenta, giallo_scuro, grigio_chiaro, grigio_scuro, azzurro, verde_chiaro, ciano_chiaro, rosso_chiaro, magenta_chiaro, giallo_chiaro, bianco, verde1, rosa, rosa1, azzurro1, azzurro2, viola, giallo1, arancio, verde2, viola1
End Module
