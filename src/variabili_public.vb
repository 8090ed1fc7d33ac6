Module variabili_public
    'dichiarazione variabili pubbliche
    Public CurrentIndex As Integer
    'questa variabile e' dichiarata come properietà del modulo variable_public per far si che la variabile sia acessibile da tutti i form
    Public t1_t(9) As TextBox 'array per memorizzare le textbox della matrice di primo grado aggiuntiva
    ''' <summary>
    ''' Declared bound 20 gives slots 0 to 20; carica_textbox2 fills only 1 to 20, so slot 0 stays
    ''' Nothing.
    ''' </summary>
    Public TextSlotGroup2(20) As Object 'array per memorizzare le textbox della matrice di primo grado aggiuntiva
    ''' <summary>
    ''' Same 1 to 20 layout, filled by carica_textbox3; typed As Object, so calls like visible are
    ''' resolved at run time.
    ''' </summary>
    Public TextSlotGroup3(20) As Object 'array per memorizzare le textbox della matrice di primo grado aggiuntiva
End Module
