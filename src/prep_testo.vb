''' <summary>
''' The explanations shown in MainForm.t_spieg, the side panel beside each exercise (porta_cons for
''' the results screen). Each spieg_x tells the pupil how to use the screen run by the att_x routine
''' of the same name.
''' </summary>
Module prep_testo
    ''' <summary>
    ''' VB.NET gives the closing As String to every untyped name in this list, so all eighteen are
    ''' Strings, and prep_testi assigns each of them.
    ''' </summary>
    Public spieg_iniz, spieg_stampa, spieg_ri_vis2, spieg_scrivi, spieg_scrivi_tab_t_3, spieg_scrivi_tab_t_3_fraz,
        spieg_scrivi_tab_mezzo_t_6, spieg_scrivi_etich_mezzo_t, spieg_operaz, spieg_cal_vel, spieg_ass, spieg_ass_im,
        spieg_spost_im, spieg_spost_im_ins1_ok, spieg_cerchi_sett, spieg_graf_ok, spieg_abaco, spieg_linea_spezz As String

    ''' <summary>
    ''' Called by entrata.inizializza before any screen is built.
    ''' </summary>
    Sub prep_testi()
        ' Starts with a space and ends with no punctuation, so the text around it supplies both:
        ' "Finito un cartellino" & invio & " per passare" reads "Finito un cartellino premi il
        ' tasto 'Invio' per passare".
        Const invio = " premi il tasto 'Invio'"
        ' Names the buttons 'Inizio', 'Continua', 'Procedi' and 'Ritorno'; a renamed button needs
        ' its name changed here too.
        spieg_iniz = "Premi il pulsante 'Inizio' e leggi la consegna che compare in alto. Qui a fianco troverai " &
            "le spiegazioni per rispondere. Ogni errore toglie punti dal punteggio scritto in basso. Quando " &
            "una parte è finita premi 'Continua', alla fine dell'esercizio premi 'Procedi'. Con 'Ritorno' torni alla pagina dell'esercitazione."
        ' Names the buttons of the printable pages in lower case ('precedente', 'successiva',
        ' 'stampa', 'anteprima'), unlike the capitalised buttons named in the other texts.
        spieg_stampa = "Queste sono le schede dell'esercitazione. Sfoglia le pagine con i pulsanti 'precedente' e " &
            "'successiva'; premi 'stampa' per stampare la pagina che vedi, 'anteprima' per vederla come sarà " &
            "stampata e 'Ritorno' per tornare indietro."
        ' The score bands cover every score with no gap or overlap: 30 or less, 31 to 65, 66 to
        ' 85, 86 to 95, above 95. Changing a threshold on that screen means editing this string.
        spieg_ri_vis2 = "Ogni casella è un'esercitazione, da 1 a 60, e mostra l'ultimo punteggio ottenuto. Giallo: più " &
            "di 95 punti; arancione: da 86 a 95; verde chiaro: da 66 a 85; verde acqua: da 31 a 65; rosso: 30 o meno. " &
            "Le caselle bianche sono le esercitazioni non ancora svolte. Tieni premuta una casella per leggere " &
            "l'argomento dell'esercitazione (con il tasto destro del mouse, il suo numero). Premi 'Ritorno' per tornare al menu."
        ' Uses invio twice, once per card and once after the last card; each fragment after it
        ' opens with a space so the joins read as one sentence.
        spieg_scrivi = "Scrivi con la tastiera nel cartellino dove si trova il cursore. Il carattere giusto compare " &
            "nel cartellino, quello sbagliato non viene scritto e toglie punti. Finito un cartellino" & invio &
            " per passare al successivo; dopo l'ultimo" & invio & " e poi 'Continua' o 'Procedi'."
        spieg_scrivi_tab_t_3 = "Completa la tabella: scrivi con la tastiera la risposta nella casella dove si trova " &
            "il cursore. Un carattere sbagliato non viene scritto e toglie punti. Quando la casella è completa" &
            invio & ": diventa verde e il cursore passa alla casella successiva."
        ' Tells the pupil to press 'Invio' twice, once after the numerator and again after the
        ' denominator.
        spieg_scrivi_tab_t_3_fraz = "Scrivi con la tastiera il numeratore della frazione," & invio &
            " e scrivi il denominatore, poi" & invio & " di nuovo. Un numero sbagliato non viene scritto e toglie punti."
        spieg_scrivi_tab_mezzo_t_6 = "Scrivi la risposta al posto dei puntini: il cursore è già nel punto giusto e " &
            "gli spazi tra le cifre vengono messi da soli. Un carattere sbagliato non viene scritto e toglie punti. " &
            "Quando il cartellino è completo" & invio & " per passare al successivo."
        spieg_scrivi_etich_mezzo_t = "Scrivi la risposta nel cartellino al posto dei puntini: il cursore è già nel " &
            "punto giusto. Un carattere sbagliato non viene scritto e toglie punti. Quando hai finito" & invio & "."
        ' The digits are typed in the order they would be worked out on paper, and a marker shows
        ' where the next digit goes.
        spieg_operaz = "Esegui l'operazione in colonna scrivendo con la tastiera una cifra alla volta, nell'ordine in " &
            "cui la calcoleresti sul quaderno. Il segnalino mostra dove va la cifra successiva. Una cifra sbagliata " &
            "non viene scritta e toglie punti. Alla fine premi 'Continua' o 'Procedi'."
        ' The timer starts at the first right digit rather than when the screen opens; running out
        ' of time costs points, and 'Continua' starts a new try.
        spieg_cal_vel = "Scrivi il risultato di ogni operazione nel suo cartellino, con la tastiera o cliccando sui " &
            "pulsanti delle cifre. Il tempo parte dalla prima cifra giusta. Una cifra sbagliata non viene scritta;" &
            " finito un risultato si passa da soli al successivo. Se il tempo scade perdi punti: premi 'Continua' e riprova."
        ' Drag texts share one rule: left button held, drop beside the target, and a wrong drop
        ' sends the card back and costs points.
        spieg_ass = "Per unire due cartellini porta il puntatore su un cartellino da spostare, tieni premuto il " &
            "pulsante sinistro del mouse, trascinalo sopra il posto vicino al cartellino giusto e lascia il pulsante. " &
            "Se è giusto resta lì, altrimenti torna indietro e perdi punti."
        spieg_ass_im = "Porta il puntatore su un cartellino verde, tieni premuto il pulsante sinistro del mouse, " &
            "trascinalo nella colonna centrale vicino al cartellino giallo che gli corrisponde e lascia il pulsante. " &
            "Se il posto è giusto il cartellino resta lì, altrimenti torna indietro e perdi punti."
        spieg_spost_im = "Per mettere una figura nell'insieme porta il puntatore sopra di essa, tieni premuto il " &
            "pulsante sinistro del mouse, trascinala dentro la linea rossa e lascia il pulsante. Puoi spostare le " &
            "figure tutte le volte che vuoi. Quando l'insieme è completo" & invio & "."
        ' An element belonging to both sets goes in their common part.
        spieg_spost_im_ins1_ok = "Per spostare un elemento porta il puntatore sopra di esso, tieni premuto il " &
            "pulsante sinistro del mouse, trascinalo nell'insieme giusto e lascia il pulsante. Un elemento che va " &
            "in tutti e due gli insiemi si mette nella parte comune. Quando hai finito" & invio & "."
        ' Left click colours a sector and right click removes the colour, the same left-adds,
        ' right-removes pattern as the abacus.
        spieg_cerchi_sett = "Per colorare una parte del cerchio cliccala con il pulsante sinistro del mouse; per " &
            "togliere il colore cliccala con il pulsante destro. Quando hai colorato le parti richieste" & invio & "."
        spieg_graf_ok = "Per alzare la colonna tieni premuto il pulsante sinistro del mouse sul suo cartellino; per " &
            "abbassarla tieni premuto il pulsante destro. Quando arriva all'altezza giusta lascia il pulsante e" &
            invio & " per controllare."
        ' Matches att_abaco_mod_ok: tasto 1 on a rod's label or one of its beads adds a bead,
        ' tasto 2 removes one, and the label above the rods shows the value.
        spieg_abaco = "Per aggiungere una pallina a un'asta clicca con il pulsante sinistro del mouse sul nome " &
            "dell'asta o su una sua pallina; per toglierla clicca con il pulsante destro. Il numero formato compare " &
            "sopra l'abaco. Quando è quello richiesto" & invio & "."
        ' Clicking the first vertex again closes the polygon; the space bar removes the last
        ' vertex.
        spieg_linea_spezz = "Clicca con il pulsante sinistro del mouse sul foglio: ogni clic aggiunge un vertice, " &
            "unito al precedente da un segmento. Per chiudere il poligono clicca di nuovo sul primo vertice. Con la " &
            "barra spaziatrice cancelli l'ultimo vertice. Quando hai finito" & invio & "."
    End Sub
End Module
