''' <summary>
''' Keeps the program's interface in Catalan, Spanish or English, selected by the strings CATALA,
''' ESPAÑOL and ENGLISH. A language change starts in ConfigIdioma. It refills the public msg table
''' and then txt, rewrites the main window's captions and, when asked, walks the 31 device slots to
''' retranslate each open window before that window rebuilds its own texts. msg and txt are read by
''' fixed index, and MissatgeDescriptiu builds a device description from msg entries, so both tables
''' must be filled before anything reads them. NodeActiu and the per-slot arrays fActiu,
''' TipusDevice, NumReles, Gama and Model are shared state that this code reads.
''' </summary>
Module Idiomes

    ''' <summary>
    ''' Message table holding indices 0 to 300, filled per language by CanviIdioma. This module
    ''' assigns 0-18, 46-57, 60-84 and 100-226 only. The rest stay Nothing as far as this module is
    ''' concerned, and reading them yields an empty string when concatenated.
    ''' </summary>
    Public msg(300) As String
    ''' <summary>
    ''' Device display texts, indices 0 to 100, filled by TextesAparell. Unit symbols sit at fixed
    ''' indices shared by all languages, and the remaining indices change with the language.
    ''' </summary>
    Public txt(100) As String

    ''' <summary>
    ''' Writes the fixed captions of one window in one language. formulari names the window:
    ''' principal, FormOpcions, FormNewOpen, ShowErrorsEdicio and Avis each address a single form,
    ''' while the fourteen device type codes address an array of device windows at position ind. A
    ''' formulari value matching no Case changes nothing. Only the device cases read ind, and there
    ''' the window at that position must already exist, or the first property access throws. Each
    ''' call touches one window; ConfigIdioma calls it once for the main window and, when canvi is
    ''' True, once per open device slot.
    ''' </summary>
    Public Sub canviIdiomaFormulari(ByVal formulari As String, ByVal idiomaLocal As String, ByVal ind As Integer)
        ' The labels below are plain string literals, so the caller's spelling decides the branch.
        ' The device labels have to equal the codes kept in TipusDevice, because ConfigIdioma
        ' passes those codes here unchanged as formulari.
        Select Case formulari
            Case "principal"
                ' The fixed header is assigned with = before the language paragraph is appended
                ' with &= further down. Because of that order, switching languages repeatedly
                ' replaces the text instead of piling paragraphs up. If idiomaLocal matches no
                ' branch below, only this header is left in the box.
                fPrincipal.TB_Copyrigth.Text = _
                    vbCrLf & _
                    "EVTEREX ELECTRONIC SL" & vbCrLf & vbCrLf & _
                    "Carrer Exemple, 1" & vbCrLf & _
                    "00000 - Ciutat" & vbCrLf & _
                    "T: 000 000 000 - 000 000 000" & vbCrLf & _
                    "F: 000 000 000" & vbCrLf & _
                    "www.relaymaker.example" & vbCrLf & _
                    "info@relaymaker.example" & vbCrLf & vbCrLf

                ' Every language branch should set the same set of controls. A control left out of
                ' one branch keeps the text of whichever language was applied before. The & in a
                ' menu caption marks the Alt mnemonic letter; each language picks its own letter,
                ' and letters should stay distinct within one menu so each item opens with its own
                ' key.
                Select Case idiomaLocal
                    Case "CATALA"
                        ' The Catalan licence paragraph joined onto the header is built from fixed
                        ' lines that each end in vbCrLf, with one empty line between its two
                        ' parts. The box therefore shows the text with the same breaks as the
                        ' source, and the whole Text ends with a line break.
                        fPrincipal.TB_Copyrigth.Text &= _
                        "Malgrat que fenviRio es distribueix gratuitament," & vbCrLf & _
                        "el dret d'ús d'aquest software es concedeix" & vbCrLf & _
                        "exclusivament a qualsevol usuari que l'hagi sol·licitat" & vbCrLf & _
                        "a Evterex Electronic SL de forma explícita." & vbCrLf & _
                        "No es concedeix autorització alguna per a la seva copia o" & vbCrLf & _
                        "distribució ni per a la utilització per persones" & vbCrLf & _
                        "alienes a l'esmentat usuari." & vbCrLf & _
                        vbCrLf & _
                        "El software és propietat intelectual en la seva totalitat de" & vbCrLf & _
                        "Evterex Electronic SL (Barcelona - Espanya). " & vbCrLf & _
                        "El software conta amb la protecció inclosa" & vbCrLf & _
                        "a les lleis espanyoles sobre la propietat intelectual." & vbCrLf & _
                        "Es denunciarà qualsevol utilització,distribució o tenència" & vbCrLf & _
                        "indebuda, no autoritzada o fraudulenta d'aquest software." & vbCrLf

                        ' Every control in this branch is reached through fPrincipal, so that
                        ' reference has to point at the main window when this runs. The search
                        ' label and the stop button are the first captions set after the licence
                        ' text, and the same two controls open the Spanish and English branches.
                        fPrincipal.LblProcesBusqueda.Text = "Cerca d'aparells"
                        fPrincipal.BtnStopSearch.Text = "Aturar cerca"
                        ' mnuFitxer is the file menu caption. MnuNou and MnuObrir each head six
                        ' items in the same order: level, single-phase AC voltage, DC voltage,
                        ' three-phase voltage, AC current and DC current. Both groups share their
                        ' wording and their mnemonic letters in every branch.
                        fPrincipal.mnuFitxer.Text = "&Fitxer"
                        fPrincipal.MnuNou.Text = "&Nou"
                        fPrincipal.MnuNouNivell.Text = "&Nivell"
                        ' Within each Catalan item group the letters are N, T, E, F, A and C, one
                        ' per item. The single-phase and DC voltage items both begin with T, so
                        ' the DC one marks its second letter, e, and the three-phase item marks
                        ' the f of trifàsica.
                        fPrincipal.MnuNouV1fCA.Text = "&Tensió monofàsica CA"
                        fPrincipal.MnuNouV1fCC.Text = "T&ensió CC"
                        fPrincipal.MnuNouV3f.Text = "Tensió tri&fàsica"
                        fPrincipal.MnuNouICA.Text = "Intensitat C&A"
                        fPrincipal.MnuNouICC.Text = "Intensitat &CC"
                        ' The Open items repeat the New items caption for caption and letter for
                        ' letter. A change to one item should be copied to its twin here and in
                        ' the Spanish and English branches, six places in all.
                        fPrincipal.MnuObrir.Text = "&Obrir"
                        fPrincipal.MnuObrirNivell.Text = "&Nivell"
                        fPrincipal.MnuObrirV1fCA.Text = "&Tensió monofàsica CA"
                        fPrincipal.MnuObrirV1fCC.Text = "T&ensió CC"
                        fPrincipal.MnuObrirV3f.Text = "Tensió tri&fàsica"
                        fPrincipal.MnuObrirICA.Text = "Intensitat C&A"
                        fPrincipal.MnuObrirICC.Text = "Intensitat &CC"
                        ' The letters chosen for the main captions here are F for Fitxer, d for
                        ' Edició, C for Comunicació, E for Eines and A for Ajuda, while Sortir
                        ' takes S. Edició marks its second letter, which leaves E to Eines.
                        fPrincipal.MnuSortir.Text = "&Sortir"
                        fPrincipal.MnuEdit.Text = "E&dició"
                        fPrincipal.MnuComm.Text = "&Comunicació"
                        fPrincipal.MnuCercar.Text = "Cercar &aparells"
                        fPrincipal.MnuEines.Text = "&Eines"
                        fPrincipal.MnuOpcions.Text = "&Opcions"
                        ' MnuAjuda and MnuAjudaAjuda receive identical text in each branch, Ajuda,
                        ' Ayuda and Help, and both mark the first letter.
                        fPrincipal.MnuAjuda.Text = "&Ajuda"
                        fPrincipal.MnuAjudaAjuda.Text = "&Ajuda"
                        fPrincipal.MnuReferentA.Text = "&Referent a"

                        ' ToolTipText only changes the hover text of a toolbar item. Images,
                        ' enabled state and click handling are untouched, so none of these tooltip
                        ' lines can change what a button does, and their order does not matter.
                        fPrincipal.TBExit.ToolTipText = "Sortida"
                        ' TBSearch uses the words of MnuCercar without its ampersand, Cercar
                        ' aparells against Cercar &aparells. The Spanish and English branches keep
                        ' the same match.
                        fPrincipal.TBSearch.ToolTipText = "Cercar aparells"

                        ' Each TBBS button's suffix is a device type code used throughout this
                        ' module (SAA, SNI, SVA and so on). Its tooltip names that relay family,
                        ' in the same wording family as msg(46) to msg(56) used by
                        ' MissatgeDescriptiu.
                        fPrincipal.TBBSAA.ToolTipText = "Relé intensitat en CA"
                        fPrincipal.TBBSAB.ToolTipText = "Relé intensitat en CC"
                        ' TBBSAC and TBBSAD take the AC and DC current wording of TBBSAA and
                        ' TBBSAB and add the external shunt phrase. MissatgeDescriptiu follows the
                        ' same pattern when it puts msg(68) under msg(55) or msg(56) for SAC and
                        ' SAD.
                        fPrincipal.TBBSAC.ToolTipText = "Relé intensitat en CA mitjançant shunt extern"
                        fPrincipal.TBBSAD.ToolTipText = "Relé intensitat en CC mitjançant shunt extern"
                        ' TBBSAJ adds the 4-20mA loop to the DC current wording. This matches
                        ' msg(57), which MissatgeDescriptiu places on the second line for SAJ.
                        fPrincipal.TBBSAJ.ToolTipText = "Relé intensitat en CC amb bucle 4-20mA"
                        fPrincipal.TBBSNI.ToolTipText = "Relé control de nivell"
                        ' The four single-phase and DC voltage buttons pair up as propia, VA and
                        ' VC, and secundaria, VH and VI. MissatgeDescriptiu describes VH and VI
                        ' with the extended-range wording of msg(49) and msg(48) instead, so the
                        ' toolbar and the description name those two types with different words.
                        fPrincipal.TBBSVA.ToolTipText = "Relé control de tensió en CA monofàsica propia"
                        fPrincipal.TBBSVC.ToolTipText = "Relé control de tensió en CC propia"
                        fPrincipal.TBBSVH.ToolTipText = "Relé control de tensió en CA monofàsica secundaria"
                        fPrincipal.TBBSVI.ToolTipText = "Relé control de tensió en CC secundaria"
                        ' TBBSVO and TBBSVP differ only in sense neutre against amb neutre, the
                        ' same split as msg(53) and msg(52) in the description table.
                        fPrincipal.TBBSVO.ToolTipText = "Relé control de tensió trifàsica sense neutre"
                        fPrincipal.TBBSVP.ToolTipText = "Relé control de tensió trifàsica amb neutre"
                        ' TBBSHA and TBBSHG name the tachometric and anemometric relays, which
                        ' MissatgeDescriptiu describes through msg(47) and msg(46).
                        fPrincipal.TBBSHA.ToolTipText = "Relé control tacomètric"
                        fPrincipal.TBBSHG.ToolTipText = "Relé control anemòmetric"

                        ' These tooltips cover the file, device and edit actions of the main
                        ' toolbar. TBEd_OK and TBEd_Cancel carry the same words as the accept and
                        ' cancel buttons elsewhere, so change them together to keep the wording
                        ' consistent.
                        fPrincipal.TBEines.ToolTipText = "Opcions"
                        fPrincipal.TBAjuda.ToolTipText = "Ajuda"
                        ' TBLoadFile and TBSaveFileAs end in an ellipsis and TBSaveFile does not.
                        ' The device windows repeat this pattern with MnuRecuperar, MnuGuardar and
                        ' MnuGuardarCom in all three languages.
                        fPrincipal.TBLoadFile.ToolTipText = "Recuperar de fitxer..."
                        fPrincipal.TBSaveFile.ToolTipText = "Guardar a fitxer"
                        fPrincipal.TBSaveFileAs.ToolTipText = "Guardar a fitxer com..."
                        ' TBClose, TBReceive and TBSend name the device, aparell, in their texts.
                        ' TBEdit's Modificar dades is the wording of the device windows'
                        ' MnuModData without the ampersand.
                        fPrincipal.TBClose.ToolTipText = "Tancar aparell"
                        fPrincipal.TBReceive.ToolTipText = "Capturar dades de l'aparell"
                        fPrincipal.TBSend.ToolTipText = "Enviar dades a l'aparell"
                        ' TBLog's tooltip is Inspector in all three branches, the same word the
                        ' inspector prompts msg(150) and msg(151) use in each language.
                        fPrincipal.TBLog.ToolTipText = "Inspector"
                        fPrincipal.TBEdit.ToolTipText = "Modificar dades"
                        fPrincipal.TBEd_OK.ToolTipText = "Aceptar"
                        fPrincipal.TBEd_Cancel.ToolTipText = "Cancelar"

                        ' BtnSalirAbout gets the same word as TBEd_OK in each branch: Aceptar in
                        ' Catalan and Spanish, Accept in English. It is the last control each
                        ' branch sets.
                        fPrincipal.BtnSalirAbout.Text = "Aceptar"


                    ' Same controls as the Catalan branch, in Spanish.
                    Case "ESPAÑOL"
                        ' The Spanish paragraph is built like the Catalan one. The blank line
                        ' between its two parts comes from a double vbCrLf at the end of its sixth
                        ' line rather than from a separate vbCrLf line, and the resulting breaks
                        ' are the same.
                        fPrincipal.TB_Copyrigth.Text &= _
                        "A pesar de que fenviRio se distribuye gratuitamente, " & vbCrLf & _
                        "el derecho de uso de este software se concede " & vbCrLf & _
                        "exclusivamente a cualquier usuario que lo haya " & vbCrLf & _
                        "solicitado de Evterex Electronic SL de forma explícita." & vbCrLf & _
                        "No se concede autorización alguna para su copia o distribución" & vbCrLf & _
                        "ni para la utilización por personas ajenas al dicho usuario." & vbCrLf & vbCrLf & _
                        "El software es propiedad intelectual en su totalidad de " & vbCrLf & _
                        "Evterex Electronic SL (Barcelona - España)." & vbCrLf & _
                        "El software cuenta con la protección incluída" & vbCrLf & _
                        "en la leyes españolas sobre la propiedad intelectual." & vbCrLf & _
                        "Se denunciará cualquier utilización, distribución o tenencia" & vbCrLf & _
                        "indebida, no autorizada o fraudulenta de este software." & vbCrLf
                        fPrincipal.LblProcesBusqueda.Text = "Búsqueda de aparatos"
                        fPrincipal.BtnStopSearch.Text = "Detener búsqueda"
                        ' Spanish letters follow the Catalan pattern wherever the word allows: F
                        ' for Fichero, A for Abrir, H for Herramientas and B for Buscar aparatos.
                        ' The item groups keep N, T, E, F, A and C.
                        fPrincipal.mnuFitxer.Text = "&Fichero"
                        fPrincipal.MnuNou.Text = "&Nuevo"
                        fPrincipal.MnuNouNivell.Text = "&Nivel"
                        fPrincipal.MnuNouV1fCA.Text = "&Tensión monofásica CA"
                        fPrincipal.MnuNouV1fCC.Text = "T&ensión CC"
                        fPrincipal.MnuNouV3f.Text = "Tensión tri&fásica"
                        fPrincipal.MnuNouICA.Text = "Intensidad C&A"
                        fPrincipal.MnuNouICC.Text = "Intensidad &CC"
                        fPrincipal.MnuObrir.Text = "&Abrir"
                        fPrincipal.MnuObrirNivell.Text = "&Nivel"
                        fPrincipal.MnuObrirV1fCA.Text = "&Tensión monofásica CA"
                        fPrincipal.MnuObrirV1fCC.Text = "T&ensión CC"
                        fPrincipal.MnuObrirV3f.Text = "Tensión tri&fásica"
                        fPrincipal.MnuObrirICA.Text = "Intensidad C&A"
                        fPrincipal.MnuObrirICC.Text = "Intensidad &CC"
                        fPrincipal.MnuSortir.Text = "&Salir"
                        fPrincipal.MnuEdit.Text = "E&dición"
                        fPrincipal.MnuComm.Text = "&Comunicación"
                        fPrincipal.MnuCercar.Text = "&Buscar aparatos"
                        fPrincipal.MnuEines.Text = "&Herramientas"
                        fPrincipal.MnuOpcions.Text = "&Opciones"
                        fPrincipal.MnuAjuda.Text = "&Ayuda"
                        fPrincipal.MnuAjudaAjuda.Text = "&Ayuda"
                        fPrincipal.MnuReferentA.Text = "&Referente a"

                        fPrincipal.TBExit.ToolTipText = "Salida"
                        fPrincipal.TBSearch.ToolTipText = "Buscar aparatos"
                        fPrincipal.TBBSAA.ToolTipText = "Relé intensidad en CA"
                        fPrincipal.TBBSAB.ToolTipText = "Relé intensidad en CC"
                        fPrincipal.TBBSAC.ToolTipText = "Relé intensidad en CA mediante shunt extern"
                        fPrincipal.TBBSAD.ToolTipText = "Relé intensidad en CC mediante shunt extern"
                        fPrincipal.TBBSAJ.ToolTipText = "Relé intensidad en CC con bucle 4-20mA"
                        fPrincipal.TBBSNI.ToolTipText = "Relé control de nivel"
                        fPrincipal.TBBSVA.ToolTipText = "Relé control de tensión en CA monofásica propia"
                        fPrincipal.TBBSVC.ToolTipText = "Relé control de tensión en CC propia"
                        fPrincipal.TBBSVH.ToolTipText = "Relé control de tensión en CA monofásica secundaria"
                        fPrincipal.TBBSVI.ToolTipText = "Relé control de tensión en CC secundaria"
                        fPrincipal.TBBSVO.ToolTipText = "Relé control de tensión trifásica sin neutro"
                        fPrincipal.TBBSVP.ToolTipText = "Relé control de tensión trifásica con neutro"
                        fPrincipal.TBBSHA.ToolTipText = "Relé control tacométrico"
                        fPrincipal.TBBSHG.ToolTipText = "Relé control anemómetrico"
                        fPrincipal.TBEines.ToolTipText = "Opciones"
                        fPrincipal.TBAjuda.ToolTipText = "Ayuda"
                        fPrincipal.TBLoadFile.ToolTipText = "Recuperar de fichero..."
                        ' Spanish says en fichero where Catalan says a fitxer. The device windows'
                        ' Spanish MnuGuardar and MnuGuardarCom captions use the same phrase.
                        fPrincipal.TBSaveFile.ToolTipText = "Guardar en fichero"
                        fPrincipal.TBSaveFileAs.ToolTipText = "Guardar en fichero como..."
                        fPrincipal.TBClose.ToolTipText = "Cerrar aparato"
                        ' TBReceive and TBSend match the Spanish MnuRecuperarAparell and
                        ' MnuEnviarAparell captions of the device windows word for word, apart
                        ' from the ampersand.
                        fPrincipal.TBReceive.ToolTipText = "Capturar datos del aparato"
                        fPrincipal.TBSend.ToolTipText = "Enviar datos al aparato"
                        fPrincipal.TBLog.ToolTipText = "Inspector"
                        fPrincipal.TBEdit.ToolTipText = "Modificar datos"
                        fPrincipal.TBEd_OK.ToolTipText = "Aceptar"
                        fPrincipal.TBEd_Cancel.ToolTipText = "Cancelar"


                        fPrincipal.BtnSalirAbout.Text = "Aceptar"


                    ' Same controls as the Catalan branch, in English.
                    Case "ENGLISH"
                        ' Unlike the other two branches, the third line of the English paragraph
                        ' starts with a space, so in the box it shows one character further right
                        ' than the lines around it.
                        fPrincipal.TB_Copyrigth.Text &= _
                        "Despite of fenviRio is free distributed," & vbCrLf & _
                        "the right of use of this software is exclusively" & vbCrLf & _
                        " granted to whichever user who had asked it to" & vbCrLf & _
                        "Evterex Electronic SL in a explicit way." & vbCrLf & _
                        "No authorization is granted nor for its copy" & vbCrLf & _
                        "or distribution neither for to be used for persons" & vbCrLf & _
                        "other than the mentioned user." & vbCrLf & _
                        vbCrLf & _
                        "The software is totally an intelectual property of" & vbCrLf & _
                        "Evterex Electronic SL(Barcelona - Spain)." & vbCrLf & _
                        "The sotware contains the protection included" & vbCrLf & _
                        "in the spanish laws about the intelectual property." & vbCrLf & _
                        "Whichever use, distribution, unauthorized or undue possesion" & vbCrLf & _
                        "will be prosecuted by the law." & vbCrLf

                        fPrincipal.LblProcesBusqueda.Text = "Device's search"
                        fPrincipal.BtnStopSearch.Text = "Stop searching"
                        ' The English main captions mark F for File, d for Edit, C for
                        ' Communication, T for Tools and H for Help, with N for New, O for Open
                        ' and E for Exit.
                        fPrincipal.mnuFitxer.Text = "&File"
                        fPrincipal.MnuNou.Text = "&New"
                        fPrincipal.MnuNouNivell.Text = "&Level"
                        ' In English every item of the New and Open groups marks its first letter:
                        ' L, S, V, T, A and D. No two items in a group begin alike, whereas the
                        ' Catalan and Spanish voltage items mark a later letter.
                        fPrincipal.MnuNouV1fCA.Text = "&Single phase voltage in AC"
                        fPrincipal.MnuNouV1fCC.Text = "&Voltage in DC"
                        fPrincipal.MnuNouV3f.Text = "&Three-phase voltage"
                        fPrincipal.MnuNouICA.Text = "Current for &AC lines"
                        fPrincipal.MnuNouICC.Text = "Current for &DC lines"
                        fPrincipal.MnuObrir.Text = "&Open"
                        fPrincipal.MnuObrirNivell.Text = "&Level"
                        fPrincipal.MnuObrirV1fCA.Text = "&Single phase voltage in AC"
                        fPrincipal.MnuObrirV1fCC.Text = "&Voltage in DC"
                        fPrincipal.MnuObrirV3f.Text = "&Three-phase voltage"
                        fPrincipal.MnuObrirICA.Text = "Current for &AC lines"
                        fPrincipal.MnuObrirICC.Text = "Current for &DC lines"
                        fPrincipal.MnuSortir.Text = "&Exit"
                        fPrincipal.MnuEdit.Text = "E&dit"
                        fPrincipal.MnuComm.Text = "&Communication"
                        fPrincipal.MnuCercar.Text = "Search &devices"
                        fPrincipal.MnuEines.Text = "&Tools"
                        fPrincipal.MnuOpcions.Text = "&Options"
                        fPrincipal.MnuAjuda.Text = "&Help"
                        fPrincipal.MnuAjudaAjuda.Text = "&Help"
                        fPrincipal.MnuReferentA.Text = "&About"

                        fPrincipal.TBExit.ToolTipText = "Exit"
                        fPrincipal.TBSearch.ToolTipText = "Search devices"
                        fPrincipal.TBBSAA.ToolTipText = "Current relay for AC lines"
                        fPrincipal.TBBSAB.ToolTipText = "Current relay for DC lines"
                        fPrincipal.TBBSAC.ToolTipText = "Current relay for AC lines through external shunt"
                        fPrincipal.TBBSAD.ToolTipText = "Current relay for DC lines through external shunt"
                        fPrincipal.TBBSAJ.ToolTipText = "Current relay for DC lines with 4-20 mA loop"
                        fPrincipal.TBBSNI.ToolTipText = "Level control relay"
                        fPrincipal.TBBSVA.ToolTipText = "Own single phase voltage in AC control relay"
                        fPrincipal.TBBSVC.ToolTipText = "Own voltage in DC control relay"
                        fPrincipal.TBBSVH.ToolTipText = "Secondary single phase voltage in AC control relay"
                        fPrincipal.TBBSVI.ToolTipText = "Secondary voltage in DC control relay"
                        fPrincipal.TBBSVO.ToolTipText = "three phase voltage in AC without neutral control relay"
                        fPrincipal.TBBSVP.ToolTipText = "three phase voltage in AC with neutral control relay"
                        fPrincipal.TBBSHA.ToolTipText = "Tacometre control relay"
                        fPrincipal.TBBSHG.ToolTipText = "Anemometre control relay"
                        fPrincipal.TBEines.ToolTipText = "Options"
                        fPrincipal.TBAjuda.ToolTipText = "Help"
                        ' English uses Load and Save here, the same words as the device windows'
                        ' English MnuRecuperar and MnuGuardar captions.
                        fPrincipal.TBLoadFile.ToolTipText = "Load from file..."
                        fPrincipal.TBSaveFile.ToolTipText = "Save to file"
                        fPrincipal.TBSaveFileAs.ToolTipText = "Save to file as..."
                        fPrincipal.TBClose.ToolTipText = "Close device"
                        fPrincipal.TBReceive.ToolTipText = "Obtain data from device"
                        fPrincipal.TBSend.ToolTipText = "Send data to device"
                        fPrincipal.TBLog.ToolTipText = "Inspector"
                        fPrincipal.TBEdit.ToolTipText = "Modify data"
                        ' The main window uses Accept and Cancel in English, and fAvis uses Accept
                        ' for botAceptar, while fOpcions and fNewOpen label their accept buttons
                        ' OK.
                        fPrincipal.TBEd_OK.ToolTipText = "Accept"
                        fPrincipal.TBEd_Cancel.ToolTipText = "Cancel"

                        fPrincipal.BtnSalirAbout.Text = "Accept"
                End Select


            ' ConfigIdioma never passes FormOpcions, FormNewOpen, ShowErrorsEdicio or Avis.
            ' Whatever shows those forms has to call this sub for them, and a language change
            ' through ConfigIdioma leaves an already open one in its old language.
            Case "FormOpcions"
                ' The options window gets ten items per language: the preset radio button, three
                ' tab captions, three control captions, two buttons and the window title. The
                ' preset button is the only control whose name changes from branch to branch.
                Select Case idiomaLocal
                    Case "CATALA"
                        ' The language radio button is preset only when configFileExists is True;
                        ' otherwise the selection on the form stays as it was. Setting Checked to
                        ' True on a radio button clears the others in the same container and
                        ' raises CheckedChanged on each of them. Any handler attached to these
                        ' buttons therefore runs inside this call.
                        If configFileExists = True Then fOpcions.RBCatala.Checked = True
                        ' Tab pages are addressed by position, so reordering pages in the designer
                        ' swaps their captions. The TabControl needs at least three pages or the
                        ' indexer throws ArgumentOutOfRangeException.
                        fOpcions.TabControl.TabPages(0).Text = "Mode funcionament"
                        ' The second tab's caption is quoted inside msg(132) in each language,
                        ' 'Ports comunicació', 'Puertos comunicación' and 'Communication ports',
                        ' next to the options menu name. Renaming this tab therefore also means
                        ' editing msg(132) for the same language.
                        fOpcions.TabControl.TabPages(1).Text = "Ports comunicació"
                        fOpcions.TabControl.TabPages(2).Text = "Idioma"
                        ' Only LblPortComm, RBMFProgramacio and LblNDispositius are retitled among
                        ' the page contents. Other labels and radio buttons on fOpcions keep
                        ' whatever text they already had.
                        fOpcions.LblPortComm.Text = "Nº Port"
                        fOpcions.RBMFProgramacio.Text = "Programació"
                        ' LblNDispositius holds a lower-case plural noun in every branch:
                        ' aparells, aparatos or devices.
                        fOpcions.LblNDispositius.Text = "aparells"
                        ' The OK and Cancel texts here equal those of fNewOpen in the same
                        ' language, D'acord and Cancelar in Catalan.
                        fOpcions.BtnOK.Text = "D'acord"
                        fOpcions.BtnCancel.Text = "Cancelar"
                        ' Assigning fOpcions.Text sets the window's title bar to Opcions, Opciones
                        ' or Options. This is the same word as MnuOpcions on the main window,
                        ' without its ampersand.
                        fOpcions.Text = "Opcions"

                    ' Same three tabs and controls as the Catalan branch. The radio button preset
                    ' here is the Spanish one, under the same configFileExists condition.
                    Case "ESPAÑOL"
                        If configFileExists = True Then fOpcions.RBEspanol.Checked = True
                        fOpcions.TabControl.TabPages(0).Text = "Modo funcionamento"
                        fOpcions.TabControl.TabPages(1).Text = "Puertos comunicación"
                        fOpcions.TabControl.TabPages(2).Text = "Idioma"
                        fOpcions.LblPortComm.Text = "Nº Puerto"
                        fOpcions.RBMFProgramacio.Text = "Programación"
                        fOpcions.LblNDispositius.Text = "aparatos"
                        fOpcions.BtnOK.Text = "De acuerdo"
                        fOpcions.BtnCancel.Text = "Cancelar"
                        fOpcions.Text = "Opciones"

                    ' Same three tabs and controls as the Catalan branch. The radio button preset
                    ' here is the English one, under the same configFileExists condition.
                    Case "ENGLISH"
                        If configFileExists = True Then fOpcions.RBEnglish.Checked = True
                        ' The English tab captions, Working mode, Communication ports and
                        ' Language, follow the page order of the other branches. Language is also
                        ' the English msg(198), just as Idioma is in Catalan and Spanish.
                        fOpcions.TabControl.TabPages(0).Text = "Working mode"
                        fOpcions.TabControl.TabPages(1).Text = "Communication ports"
                        fOpcions.TabControl.TabPages(2).Text = "Language"
                        fOpcions.LblPortComm.Text = "Port number"
                        fOpcions.RBMFProgramacio.Text = "Programmation"
                        fOpcions.LblNDispositius.Text = "devices"
                        fOpcions.BtnOK.Text = "OK"
                        fOpcions.BtnCancel.Text = "Cancel"
                        fOpcions.Text = "Options"
                End Select

            ' fNewOpen has no slot index; the same single form is retranslated in place, and ind
            ' is not read.
            Case "FormNewOpen"
                ' fNewOpen's captions are plain text without ampersands, so none of its buttons
                ' gets a mnemonic from this sub.
                Select Case idiomaLocal
                    Case "CATALA"
                        ' BtnPdf is set again at the end of this branch, and that later text is
                        ' the one left on the button; the same holds in the other two branches.
                        fNewOpen.BtnPdf.Text = "Manual d'usuari (en castellà)"
                        ' BtnNou and BtnCarregar carry the words of the main window's MnuNou and
                        ' MnuObrir, Nou and Obrir, without the ampersands. The Spanish and English
                        ' branches keep the same match.
                        fNewOpen.BtnNou.Text = "Nou"
                        fNewOpen.BtnCarregar.Text = "Obrir"
                        fNewOpen.BtnN420.Text = "Llaç 4-20"
                        fNewOpen.BtnNStd.Text = "Estàndar"
                        ' BtnCancelar and BtnOK use the same pair of words as fOpcions's BtnCancel
                        ' and BtnOK in every branch.
                        fNewOpen.BtnCancelar.Text = "Cancelar"
                        fNewOpen.BtnOK.Text = "D'acord"

                        ' LblGama's word matches msg(67), which MissatgeDescriptiu uses: Gama in
                        ' Catalan and Spanish, Range in English, with the colon kept in both
                        ' places.
                        fNewOpen.LblGama.Text = "Gama:"
                        ' Three program buttons share two explanatory labels. LblPrg0 describes
                        ' program 0 alone and LblPrg12 describes programs 1 and 2 together, so the
                        ' text of LblPrg12 has to stay true for both buttons.
                        fNewOpen.BtnPrg0.Text = "Programa 0"
                        ' LblPrg0 and LblPrg12 hold full sentences in a label. A longer
                        ' translation may need a label large enough, or word wrap, to show it
                        ' whole.
                        fNewOpen.LblPrg0.Text = "El programa 0 conté totes les funcions desactivades, les temporitzacions anulades, amb valors estàndars de fàbrica."
                        fNewOpen.BtnPrg1.Text = "Programa 1"
                        fNewOpen.BtnPrg2.Text = "Programa 2"
                        fNewOpen.LblPrg12.Text = "Els programes 1 i 2 contenen les funcions i els paràmetres indicats en els programes d'usuari."
                        fNewOpen.BtnPdf.Text = "Veure funcions i paràmetres."

                    Case "ESPAÑOL"
                        fNewOpen.BtnPdf.Text = "Manual de usuario"
                        fNewOpen.BtnNou.Text = "Nuevo"
                        fNewOpen.BtnCarregar.Text = "Abrir"
                        fNewOpen.BtnN420.Text = "Lazo 4-20"
                        fNewOpen.BtnNStd.Text = "Estándar"
                        fNewOpen.BtnCancelar.Text = "Cancelar"
                        fNewOpen.BtnOK.Text = "De acuerdo"

                        fNewOpen.LblGama.Text = "Gama:"
                        fNewOpen.BtnPrg0.Text = "Programa 0"
                        fNewOpen.LblPrg0.Text = "El programa 0 contiene todas las funciones desactivadas, las temporizaciones anuladas, con valores estandar de fábrica."
                        fNewOpen.BtnPrg1.Text = "Programa 1"
                        fNewOpen.BtnPrg2.Text = "Programa 2"
                        fNewOpen.LblPrg12.Text = "Los programas 1 y 2 contienen las funciones y los parámetros indicados en los programas de usuario."
                        fNewOpen.BtnPdf.Text = "Ver funciones y parámetros"


                    Case "ENGLISH"
                        fNewOpen.BtnPdf.Text = "User's manual"
                        fNewOpen.BtnNou.Text = "New"
                        fNewOpen.BtnCarregar.Text = "Open"
                        fNewOpen.BtnN420.Text = "4-20 Loop"
                        fNewOpen.BtnNStd.Text = "Standard"
                        fNewOpen.BtnCancelar.Text = "Cancel"
                        fNewOpen.BtnOK.Text = "OK"

                        fNewOpen.LblGama.Text = "Range:"
                        fNewOpen.BtnPrg0.Text = "Program 0"
                        fNewOpen.LblPrg0.Text = "The program 0 holds all the functions disabled, the timers canceled, with factory standard values."
                        fNewOpen.BtnPrg1.Text = "Program 1"
                        fNewOpen.BtnPrg2.Text = "Program 2"
                        fNewOpen.LblPrg12.Text = "The programs 1 and 2 hold the functions and the parameters indicated in the user programs."
                        fNewOpen.BtnPdf.Text = "See functions and parameters"
                End Select

            ' fED is used without an index, so there is a single instance and ind is not read in
            ' this case.
            Case "ShowErrorsEdicio"
                ' fED gets a title and three button captions. Guardar and Imprimir are the same in
                ' Catalan and Spanish, so only the title and the close button differ between those
                ' two branches.
                Select Case idiomaLocal
                    Case "CATALA"
                        fED.Text = "Errors Edició"
                        fED.BtnGuardar.Text = "Guardar"
                        fED.BtnImprimir.Text = "Imprimir"
                        fED.BtnCerrar.Text = "Tancar"
                    Case "ESPAÑOL"
                        fED.Text = "Errores Edición"
                        fED.BtnGuardar.Text = "Guardar"
                        fED.BtnImprimir.Text = "Imprimir"
                        fED.BtnCerrar.Text = "Cerrar"
                    Case "ENGLISH"
                        fED.Text = "Edit Errors"
                        fED.BtnGuardar.Text = "Save"
                        fED.BtnImprimir.Text = "Print"
                        fED.BtnCerrar.Text = "Close"
                End Select

            ' Only the check box and the accept button are translated here; the message shown in
            ' fAvis is not set by this sub.
            Case "Avis"
                Select Case idiomaLocal
                    Case "CATALA"
                        ' CBNoAnyMore's text is a full sentence ending in a full stop in each
                        ' language, and it is the only fAvis check box this sub names.
                        fAvis.CBNoAnyMore.Text = "No mostrar més aquest missatge."
                        fAvis.botAceptar.Text = "Acceptar"
                    Case "ESPAÑOL"
                        fAvis.CBNoAnyMore.Text = "No mostrar más este mensaje."
                        fAvis.botAceptar.Text = "Aceptar"
                    Case "ENGLISH"
                        fAvis.CBNoAnyMore.Text = "Don't show this message any more."
                        fAvis.botAceptar.Text = "Accept"
                End Select

            ' Device windows are kept in one array per type, indexed by the same slot number
            ' ConfigIdioma walks (0 to 30). Menus and the three tab captions are set first, and
            ' the user controls then refresh themselves through canviaIdioma. That refresh runs
            ' even when idiomaLocal matched no branch.
            Case "SNI"
                ' fSNI holds the level relay windows: the type MissatgeDescriptiu describes with
                ' msg(50) and the main toolbar names through TBBSNI.
                Select Case idiomaLocal
                    Case "CATALA"
                        ' The Catalan file menu items match the main toolbar's load and save
                        ' tooltips, Recuperar de fitxer..., Guardar a fitxer and Guardar a fitxer
                        ' com.... Their letters are R, G, c and T, each distinct within the menu.
                        fSNI(ind).mnuFitxer.Text = "&Fitxer"
                        fSNI(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSNI(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSNI(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSNI(ind).MnuTancar.Text = "&Tancar"
                        fSNI(ind).MnuEdit.Text = "&Edició"
                        ' MnuModData, MnuAplicaCanvis and MnuCancelaCanvis take M, A and C.
                        ' MnuModData's words also appear in the main window's TBEdit tooltip.
                        fSNI(ind).MnuModData.Text = "&Modificar dades"
                        fSNI(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSNI(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSNI(ind).MnuComm.Text = "&Comunicació"
                        fSNI(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSNI(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        ' Tabs are addressed by position in every device window: page 0 general,
                        ' page 1 working mode, page 2 timing. Each window needs at least three
                        ' pages or the indexer throws.
                        fSNI(ind).TabControl.TabPages(0).Text = "General"
                        ' General is the same word in all three languages for page 0, while the
                        ' working-mode and timing page captions change.
                        fSNI(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSNI(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSNI(ind).mnuFitxer.Text = "&Fichero"
                        fSNI(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSNI(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSNI(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        ' In Spanish, Cerrar does not mark its C, since Guardar en fichero &como
                        ' already marks c in the same menu, so it marks the e. Every device block
                        ' repeats this choice.
                        fSNI(ind).MnuTancar.Text = "C&errar"
                        fSNI(ind).MnuEdit.Text = "&Edición"
                        fSNI(ind).MnuModData.Text = "&Modificar datos"
                        fSNI(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSNI(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSNI(ind).MnuComm.Text = "&Comunicación"
                        ' The Spanish receive item uses Capturar, the verb of the main window's
                        ' Spanish TBReceive tooltip. It marks C, distinct from the E of the send
                        ' item.
                        fSNI(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSNI(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSNI(ind).TabControl.TabPages(0).Text = "General"
                        fSNI(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSNI(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        ' English file items mark L, S, a and C. Save to file and Save to file
                        ' as... begin alike, so the second marks its a.
                        fSNI(ind).mnuFitxer.Text = "&File"
                        fSNI(ind).MnuRecuperar.Text = "&Load from file..."
                        fSNI(ind).MnuGuardar.Text = "&Save to file"
                        fSNI(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSNI(ind).MnuTancar.Text = "&Close"
                        fSNI(ind).MnuEdit.Text = "&Edit"
                        fSNI(ind).MnuModData.Text = "&Modify data"
                        fSNI(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSNI(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSNI(ind).MnuComm.Text = "&Comunication"
                        ' English communication items mark O and S, and they read like the main
                        ' window's English TBReceive and TBSend tooltips without the ampersand.
                        fSNI(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSNI(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSNI(ind).TabControl.TabPages(0).Text = "General"
                        fSNI(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSNI(ind).TabControl.TabPages(2).Text = "Timer"

                End Select
                ' SNI windows refresh UC6Moduls and have no UCHist in this list, unlike most other
                ' device types. Only the controls named here are retranslated by this sub, so a
                ' control added to the form needs a line here as well.
                fSNI(ind).UC6Moduls.canviaIdioma()
                fSNI(ind).UCInfoGral.canviaIdioma()
                fSNI(ind).UCInterf.canviaIdioma()
                fSNI(ind).UC420.canviaIdioma()
                fSNI(ind).UCMTRL1.canviaIdioma()
                fSNI(ind).UCMTRL2.canviaIdioma()
                fSNI(ind).UCMTRL3.canviaIdioma()
                fSNI(ind).UCTRL1.canviaIdioma()
                fSNI(ind).UCTRL2.canviaIdioma()
                fSNI(ind).UCTRL3.canviaIdioma()
                fSNI(ind).UCLog.canviaIdioma()
                fSNI(ind).UCDisplay.canviaIdioma()


            ' Same menu and tab captions as every other device window. A caption change has to be
            ' repeated in all fourteen device blocks and in all three languages of each.
            Case "SVA"
                ' fSVA holds the windows for the type that TBBSVA names and MissatgeDescriptiu
                ' describes with msg(51). Apart from the array name, this block and the SVC block
                ' are identical, refresh list included.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSVA(ind).mnuFitxer.Text = "&Fitxer"
                        fSVA(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSVA(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSVA(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSVA(ind).MnuTancar.Text = "&Tancar"
                        fSVA(ind).MnuEdit.Text = "&Edició"
                        fSVA(ind).MnuModData.Text = "&Modificar dades"
                        fSVA(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSVA(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSVA(ind).MnuComm.Text = "&Comunicació"
                        fSVA(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSVA(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSVA(ind).TabControl.TabPages(0).Text = "General"
                        fSVA(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSVA(ind).TabControl.TabPages(2).Text = "Temporització"

                    ' The Spanish branch of every device block carries the C&errar and &Capturar
                    ' letter choices explained for the SNI block.
                    Case "ESPAÑOL"
                        fSVA(ind).mnuFitxer.Text = "&Fichero"
                        fSVA(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSVA(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSVA(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSVA(ind).MnuTancar.Text = "C&errar"
                        fSVA(ind).MnuEdit.Text = "&Edición"
                        fSVA(ind).MnuModData.Text = "&Modificar datos"
                        fSVA(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSVA(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSVA(ind).MnuComm.Text = "&Comunicación"
                        fSVA(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSVA(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSVA(ind).TabControl.TabPages(0).Text = "General"
                        fSVA(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSVA(ind).TabControl.TabPages(2).Text = "Temporización"

                    ' The English branch of every device block uses Timer for page 2 and the L, S,
                    ' a and C file letters explained for the SNI block.
                    Case "ENGLISH"
                        fSVA(ind).mnuFitxer.Text = "&File"
                        fSVA(ind).MnuRecuperar.Text = "&Load from file..."
                        fSVA(ind).MnuGuardar.Text = "&Save to file"
                        fSVA(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSVA(ind).MnuTancar.Text = "&Close"
                        fSVA(ind).MnuEdit.Text = "&Edit"
                        fSVA(ind).MnuModData.Text = "&Modify data"
                        fSVA(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSVA(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSVA(ind).MnuComm.Text = "&Comunication"
                        fSVA(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSVA(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSVA(ind).TabControl.TabPages(0).Text = "General"
                        fSVA(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSVA(ind).TabControl.TabPages(2).Text = "Timer"

                End Select
                ' Unlike SNI, this list includes UCHist and no UC6Moduls. The same twelve controls
                ' are refreshed for SVC, SVO, SVI, SVH, SAA, SAB, SAC, SAD, SAJ, SHA and SHG.
                fSVA(ind).UCInfoGral.canviaIdioma()
                fSVA(ind).UCInterf.canviaIdioma()
                fSVA(ind).UCHist.canviaIdioma()
                fSVA(ind).UC420.canviaIdioma()
                fSVA(ind).UCMTRL1.canviaIdioma()
                fSVA(ind).UCMTRL2.canviaIdioma()
                fSVA(ind).UCMTRL3.canviaIdioma()
                fSVA(ind).UCTRL1.canviaIdioma()
                fSVA(ind).UCTRL2.canviaIdioma()
                fSVA(ind).UCTRL3.canviaIdioma()
                fSVA(ind).UCLog.canviaIdioma()
                fSVA(ind).UCDisplay.canviaIdioma()

            ' Identical captions to the other device windows; only the form array fSVC differs.
            Case "SVC"
                ' fSVC windows are the DC voltage relays: msg(54) in MissatgeDescriptiu and TBBSVC
                ' on the main toolbar.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSVC(ind).mnuFitxer.Text = "&Fitxer"
                        fSVC(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSVC(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSVC(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSVC(ind).MnuTancar.Text = "&Tancar"
                        fSVC(ind).MnuEdit.Text = "&Edició"
                        fSVC(ind).MnuModData.Text = "&Modificar dades"
                        fSVC(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSVC(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSVC(ind).MnuComm.Text = "&Comunicació"
                        fSVC(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSVC(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSVC(ind).TabControl.TabPages(0).Text = "General"
                        fSVC(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSVC(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSVC(ind).mnuFitxer.Text = "&Fichero"
                        fSVC(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSVC(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSVC(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSVC(ind).MnuTancar.Text = "C&errar"
                        fSVC(ind).MnuEdit.Text = "&Edición"
                        fSVC(ind).MnuModData.Text = "&Modificar datos"
                        fSVC(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSVC(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSVC(ind).MnuComm.Text = "&Comunicación"
                        fSVC(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSVC(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSVC(ind).TabControl.TabPages(0).Text = "General"
                        fSVC(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSVC(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSVC(ind).mnuFitxer.Text = "&File"
                        fSVC(ind).MnuRecuperar.Text = "&Load from file..."
                        fSVC(ind).MnuGuardar.Text = "&Save to file"
                        fSVC(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSVC(ind).MnuTancar.Text = "&Close"
                        fSVC(ind).MnuEdit.Text = "&Edit"
                        fSVC(ind).MnuModData.Text = "&Modify data"
                        fSVC(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSVC(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSVC(ind).MnuComm.Text = "&Comunication"
                        fSVC(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSVC(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSVC(ind).TabControl.TabPages(0).Text = "General"
                        fSVC(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSVC(ind).TabControl.TabPages(2).Text = "Timer"

                End Select
                ' Same twelve user controls as SVA, including UCHist.
                fSVC(ind).UCInfoGral.canviaIdioma()
                fSVC(ind).UCInterf.canviaIdioma()
                fSVC(ind).UCHist.canviaIdioma()
                fSVC(ind).UC420.canviaIdioma()
                fSVC(ind).UCMTRL1.canviaIdioma()
                fSVC(ind).UCMTRL2.canviaIdioma()
                fSVC(ind).UCMTRL3.canviaIdioma()
                fSVC(ind).UCTRL1.canviaIdioma()
                fSVC(ind).UCTRL2.canviaIdioma()
                fSVC(ind).UCTRL3.canviaIdioma()
                fSVC(ind).UCLog.canviaIdioma()
                fSVC(ind).UCDisplay.canviaIdioma()

            ' Identical captions to the other device windows; only the form array fSVO differs.
            Case "SVO"
                ' fSVO windows are the three-phase relays without neutral: msg(53) in
                ' MissatgeDescriptiu and TBBSVO on the main toolbar.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSVO(ind).mnuFitxer.Text = "&Fitxer"
                        fSVO(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSVO(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSVO(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSVO(ind).MnuTancar.Text = "&Tancar"
                        fSVO(ind).MnuEdit.Text = "&Edició"
                        fSVO(ind).MnuModData.Text = "&Modificar dades"
                        fSVO(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSVO(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSVO(ind).MnuComm.Text = "&Comunicació"
                        fSVO(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSVO(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSVO(ind).TabControl.TabPages(0).Text = "General"
                        fSVO(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSVO(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSVO(ind).mnuFitxer.Text = "&Fichero"
                        fSVO(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSVO(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSVO(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSVO(ind).MnuTancar.Text = "C&errar"
                        fSVO(ind).MnuEdit.Text = "&Edición"
                        fSVO(ind).MnuModData.Text = "&Modificar datos"
                        fSVO(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSVO(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSVO(ind).MnuComm.Text = "&Comunicación"
                        fSVO(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSVO(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSVO(ind).TabControl.TabPages(0).Text = "General"
                        fSVO(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSVO(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSVO(ind).mnuFitxer.Text = "&File"
                        fSVO(ind).MnuRecuperar.Text = "&Load from file..."
                        fSVO(ind).MnuGuardar.Text = "&Save to file"
                        fSVO(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSVO(ind).MnuTancar.Text = "&Close"
                        fSVO(ind).MnuEdit.Text = "&Edit"
                        fSVO(ind).MnuModData.Text = "&Modify data"
                        fSVO(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSVO(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSVO(ind).MnuComm.Text = "&Comunication"
                        fSVO(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSVO(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSVO(ind).TabControl.TabPages(0).Text = "General"
                        fSVO(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSVO(ind).TabControl.TabPages(2).Text = "Timer"

                End Select
                ' Same twelve user controls as SVA, including UCHist.
                fSVO(ind).UCInfoGral.canviaIdioma()
                fSVO(ind).UCInterf.canviaIdioma()
                fSVO(ind).UCHist.canviaIdioma()
                fSVO(ind).UC420.canviaIdioma()
                fSVO(ind).UCMTRL1.canviaIdioma()
                fSVO(ind).UCMTRL2.canviaIdioma()
                fSVO(ind).UCMTRL3.canviaIdioma()
                fSVO(ind).UCTRL1.canviaIdioma()
                fSVO(ind).UCTRL2.canviaIdioma()
                fSVO(ind).UCTRL3.canviaIdioma()
                fSVO(ind).UCLog.canviaIdioma()
                fSVO(ind).UCDisplay.canviaIdioma()

            ' Identical captions to the other device windows; only the form array fSVP differs,
            ' and its refresh list below is one control shorter.
            Case "SVP"
                ' fSVP windows are the three-phase relays with neutral, msg(52) and TBBSVP. Their
                ' captions equal those of SVO, even though the refresh list below has no UCHist.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSVP(ind).mnuFitxer.Text = "&Fitxer"
                        fSVP(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSVP(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSVP(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSVP(ind).MnuTancar.Text = "&Tancar"
                        fSVP(ind).MnuEdit.Text = "&Edició"
                        fSVP(ind).MnuModData.Text = "&Modificar dades"
                        fSVP(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSVP(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSVP(ind).MnuComm.Text = "&Comunicació"
                        fSVP(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSVP(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSVP(ind).TabControl.TabPages(0).Text = "General"
                        fSVP(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSVP(ind).TabControl.TabPages(2).Text = "Temporització"


                    Case "ESPAÑOL"
                        fSVP(ind).mnuFitxer.Text = "&Fichero"
                        fSVP(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSVP(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSVP(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSVP(ind).MnuTancar.Text = "C&errar"
                        fSVP(ind).MnuEdit.Text = "&Edición"
                        fSVP(ind).MnuModData.Text = "&Modificar datos"
                        fSVP(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSVP(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSVP(ind).MnuComm.Text = "&Comunicación"
                        fSVP(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSVP(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSVP(ind).TabControl.TabPages(0).Text = "General"
                        fSVP(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSVP(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSVP(ind).mnuFitxer.Text = "&File"
                        fSVP(ind).MnuRecuperar.Text = "&Load from file..."
                        fSVP(ind).MnuGuardar.Text = "&Save to file"
                        fSVP(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSVP(ind).MnuTancar.Text = "&Close"
                        fSVP(ind).MnuEdit.Text = "&Edit"
                        fSVP(ind).MnuModData.Text = "&Modify data"
                        fSVP(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSVP(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSVP(ind).MnuComm.Text = "&Comunication"
                        fSVP(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSVP(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSVP(ind).TabControl.TabPages(0).Text = "General"
                        fSVP(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSVP(ind).TabControl.TabPages(2).Text = "Timer"

                End Select
                ' SVP is the only three-phase type here without UCHist in its refresh list. The
                ' remaining eleven controls match the other device windows.
                fSVP(ind).UCInfoGral.canviaIdioma()
                fSVP(ind).UCInterf.canviaIdioma()
                fSVP(ind).UC420.canviaIdioma()
                fSVP(ind).UCMTRL1.canviaIdioma()
                fSVP(ind).UCMTRL2.canviaIdioma()
                fSVP(ind).UCMTRL3.canviaIdioma()
                fSVP(ind).UCTRL1.canviaIdioma()
                fSVP(ind).UCTRL2.canviaIdioma()
                fSVP(ind).UCTRL3.canviaIdioma()
                fSVP(ind).UCLog.canviaIdioma()
                fSVP(ind).UCDisplay.canviaIdioma()

            ' Identical captions to the other device windows; only the form array fSVI differs.
            Case "SVI"
                ' fSVI windows are the ones MissatgeDescriptiu describes with msg(48), the
                ' extended-range DC voltage wording, and TBBSVI names as the secundaria DC voltage
                ' relay.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSVI(ind).mnuFitxer.Text = "&Fitxer"
                        fSVI(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSVI(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSVI(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSVI(ind).MnuTancar.Text = "&Tancar"
                        fSVI(ind).MnuEdit.Text = "&Edició"
                        fSVI(ind).MnuModData.Text = "&Modificar dades"
                        fSVI(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSVI(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSVI(ind).MnuComm.Text = "&Comunicació"
                        fSVI(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSVI(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSVI(ind).TabControl.TabPages(0).Text = "General"
                        fSVI(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSVI(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSVI(ind).mnuFitxer.Text = "&Fichero"
                        fSVI(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSVI(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSVI(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSVI(ind).MnuTancar.Text = "C&errar"
                        fSVI(ind).MnuEdit.Text = "&Edición"
                        fSVI(ind).MnuModData.Text = "&Modificar datos"
                        fSVI(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSVI(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSVI(ind).MnuComm.Text = "&Comunicación"
                        fSVI(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSVI(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSVI(ind).TabControl.TabPages(0).Text = "General"
                        fSVI(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSVI(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSVI(ind).mnuFitxer.Text = "&File"
                        fSVI(ind).MnuRecuperar.Text = "&Load from file..."
                        fSVI(ind).MnuGuardar.Text = "&Save to file"
                        fSVI(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSVI(ind).MnuTancar.Text = "&Close"
                        fSVI(ind).MnuEdit.Text = "&Edit"
                        fSVI(ind).MnuModData.Text = "&Modify data"
                        fSVI(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSVI(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSVI(ind).MnuComm.Text = "&Comunication"
                        fSVI(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSVI(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSVI(ind).TabControl.TabPages(0).Text = "General"
                        fSVI(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSVI(ind).TabControl.TabPages(2).Text = "Timer"

                End Select
                ' Same twelve user controls as SVA, including UCHist.
                fSVI(ind).UCInfoGral.canviaIdioma()
                fSVI(ind).UCInterf.canviaIdioma()
                fSVI(ind).UCHist.canviaIdioma()
                fSVI(ind).UC420.canviaIdioma()
                fSVI(ind).UCMTRL1.canviaIdioma()
                fSVI(ind).UCMTRL2.canviaIdioma()
                fSVI(ind).UCMTRL3.canviaIdioma()
                fSVI(ind).UCTRL1.canviaIdioma()
                fSVI(ind).UCTRL2.canviaIdioma()
                fSVI(ind).UCTRL3.canviaIdioma()
                fSVI(ind).UCLog.canviaIdioma()
                fSVI(ind).UCDisplay.canviaIdioma()

            ' Identical captions to the other device windows; only the form array fSVH differs.
            Case "SVH"
                ' fSVH windows pair with SVI: msg(49) gives the extended-range single-phase
                ' wording and TBBSVH the secundaria AC wording.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSVH(ind).mnuFitxer.Text = "&Fitxer"
                        fSVH(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSVH(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSVH(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSVH(ind).MnuTancar.Text = "&Tancar"
                        fSVH(ind).MnuEdit.Text = "&Edició"
                        fSVH(ind).MnuModData.Text = "&Modificar dades"
                        fSVH(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSVH(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSVH(ind).MnuComm.Text = "&Comunicació"
                        fSVH(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSVH(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSVH(ind).TabControl.TabPages(0).Text = "General"
                        fSVH(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSVH(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSVH(ind).mnuFitxer.Text = "&Fichero"
                        fSVH(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSVH(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSVH(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSVH(ind).MnuTancar.Text = "C&errar"
                        fSVH(ind).MnuEdit.Text = "&Edición"
                        fSVH(ind).MnuModData.Text = "&Modificar datos"
                        fSVH(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSVH(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSVH(ind).MnuComm.Text = "&Comunicación"
                        fSVH(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSVH(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSVH(ind).TabControl.TabPages(0).Text = "General"
                        fSVH(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSVH(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSVH(ind).mnuFitxer.Text = "&File"
                        fSVH(ind).MnuRecuperar.Text = "&Load from file..."
                        fSVH(ind).MnuGuardar.Text = "&Save to file"
                        fSVH(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSVH(ind).MnuTancar.Text = "&Close"
                        fSVH(ind).MnuEdit.Text = "&Edit"
                        fSVH(ind).MnuModData.Text = "&Modify data"
                        fSVH(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSVH(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSVH(ind).MnuComm.Text = "&Comunication"
                        fSVH(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSVH(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSVH(ind).TabControl.TabPages(0).Text = "General"
                        fSVH(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSVH(ind).TabControl.TabPages(2).Text = "Timer"

                End Select
                ' Same twelve user controls as SVA, including UCHist.
                fSVH(ind).UCInfoGral.canviaIdioma()
                fSVH(ind).UCInterf.canviaIdioma()
                fSVH(ind).UCHist.canviaIdioma()
                fSVH(ind).UC420.canviaIdioma()
                fSVH(ind).UCMTRL1.canviaIdioma()
                fSVH(ind).UCMTRL2.canviaIdioma()
                fSVH(ind).UCMTRL3.canviaIdioma()
                fSVH(ind).UCTRL1.canviaIdioma()
                fSVH(ind).UCTRL2.canviaIdioma()
                fSVH(ind).UCTRL3.canviaIdioma()
                fSVH(ind).UCLog.canviaIdioma()
                fSVH(ind).UCDisplay.canviaIdioma()

            ' Identical captions to the other device windows; only the form array fSAA differs.
            Case "SAA"
                ' fSAA windows are the AC current relays, described by msg(55) in
                ' MissatgeDescriptiu with no second line.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSAA(ind).mnuFitxer.Text = "&Fitxer"
                        fSAA(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSAA(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSAA(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSAA(ind).MnuTancar.Text = "&Tancar"
                        fSAA(ind).MnuEdit.Text = "&Edició"
                        fSAA(ind).MnuModData.Text = "&Modificar dades"
                        fSAA(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSAA(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSAA(ind).MnuComm.Text = "&Comunicació"
                        fSAA(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSAA(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSAA(ind).TabControl.TabPages(0).Text = "General"
                        fSAA(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSAA(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSAA(ind).mnuFitxer.Text = "&Fichero"
                        fSAA(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSAA(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSAA(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSAA(ind).MnuTancar.Text = "C&errar"
                        fSAA(ind).MnuEdit.Text = "&Edición"
                        fSAA(ind).MnuModData.Text = "&Modificar datos"
                        fSAA(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSAA(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSAA(ind).MnuComm.Text = "&Comunicación"
                        fSAA(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSAA(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSAA(ind).TabControl.TabPages(0).Text = "General"
                        fSAA(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSAA(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSAA(ind).mnuFitxer.Text = "&File"
                        fSAA(ind).MnuRecuperar.Text = "&Load from file..."
                        fSAA(ind).MnuGuardar.Text = "&Save to file"
                        fSAA(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSAA(ind).MnuTancar.Text = "&Close"
                        fSAA(ind).MnuEdit.Text = "&Edit"
                        fSAA(ind).MnuModData.Text = "&Modify data"
                        fSAA(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSAA(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSAA(ind).MnuComm.Text = "&Comunication"
                        fSAA(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSAA(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSAA(ind).TabControl.TabPages(0).Text = "General"
                        fSAA(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSAA(ind).TabControl.TabPages(2).Text = "Timer"
                End Select
                ' Same twelve user controls as SVA, including UCHist.
                fSAA(ind).UCInfoGral.canviaIdioma()
                fSAA(ind).UCInterf.canviaIdioma()
                fSAA(ind).UCHist.canviaIdioma()
                fSAA(ind).UC420.canviaIdioma()
                fSAA(ind).UCMTRL1.canviaIdioma()
                fSAA(ind).UCMTRL2.canviaIdioma()
                fSAA(ind).UCMTRL3.canviaIdioma()
                fSAA(ind).UCTRL1.canviaIdioma()
                fSAA(ind).UCTRL2.canviaIdioma()
                fSAA(ind).UCTRL3.canviaIdioma()
                fSAA(ind).UCLog.canviaIdioma()
                fSAA(ind).UCDisplay.canviaIdioma()


            ' Identical captions to the other device windows; only the form array fSAB differs.
            Case "SAB"
                ' fSAB windows are the DC current relays, msg(56), also with no second line. SAD
                ' and SAJ reuse msg(56) and add a second line.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSAB(ind).mnuFitxer.Text = "&Fitxer"
                        fSAB(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSAB(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSAB(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSAB(ind).MnuTancar.Text = "&Tancar"
                        fSAB(ind).MnuEdit.Text = "&Edició"
                        fSAB(ind).MnuModData.Text = "&Modificar dades"
                        fSAB(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSAB(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSAB(ind).MnuComm.Text = "&Comunicació"
                        fSAB(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSAB(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSAB(ind).TabControl.TabPages(0).Text = "General"
                        fSAB(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSAB(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSAB(ind).mnuFitxer.Text = "&Fichero"
                        fSAB(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSAB(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSAB(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSAB(ind).MnuTancar.Text = "C&errar"
                        fSAB(ind).MnuEdit.Text = "&Edición"
                        fSAB(ind).MnuModData.Text = "&Modificar datos"
                        fSAB(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSAB(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSAB(ind).MnuComm.Text = "&Comunicación"
                        fSAB(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSAB(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSAB(ind).TabControl.TabPages(0).Text = "General"
                        fSAB(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSAB(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSAB(ind).mnuFitxer.Text = "&File"
                        fSAB(ind).MnuRecuperar.Text = "&Load from file..."
                        fSAB(ind).MnuGuardar.Text = "&Save to file"
                        fSAB(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSAB(ind).MnuTancar.Text = "&Close"
                        fSAB(ind).MnuEdit.Text = "&Edit"
                        fSAB(ind).MnuModData.Text = "&Modify data"
                        fSAB(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSAB(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSAB(ind).MnuComm.Text = "&Comunication"
                        fSAB(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSAB(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSAB(ind).TabControl.TabPages(0).Text = "General"
                        fSAB(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSAB(ind).TabControl.TabPages(2).Text = "Timer"
                End Select
                ' Same twelve user controls as SVA, including UCHist.
                fSAB(ind).UCInfoGral.canviaIdioma()
                fSAB(ind).UCInterf.canviaIdioma()
                fSAB(ind).UCHist.canviaIdioma()
                fSAB(ind).UC420.canviaIdioma()
                fSAB(ind).UCMTRL1.canviaIdioma()
                fSAB(ind).UCMTRL2.canviaIdioma()
                fSAB(ind).UCMTRL3.canviaIdioma()
                fSAB(ind).UCTRL1.canviaIdioma()
                fSAB(ind).UCTRL2.canviaIdioma()
                fSAB(ind).UCTRL3.canviaIdioma()
                fSAB(ind).UCLog.canviaIdioma()
                fSAB(ind).UCDisplay.canviaIdioma()

            ' Identical captions to the other device windows; only the form array fSAC differs.
            Case "SAC"
                ' fSAC windows share msg(55) with SAA, and MissatgeDescriptiu adds msg(68), the
                ' external shunt phrase, on a second line.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSAC(ind).mnuFitxer.Text = "&Fitxer"
                        fSAC(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSAC(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSAC(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSAC(ind).MnuTancar.Text = "&Tancar"
                        fSAC(ind).MnuEdit.Text = "&Edició"
                        fSAC(ind).MnuModData.Text = "&Modificar dades"
                        fSAC(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSAC(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSAC(ind).MnuComm.Text = "&Comunicació"
                        fSAC(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSAC(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSAC(ind).TabControl.TabPages(0).Text = "General"
                        fSAC(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSAC(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSAC(ind).mnuFitxer.Text = "&Fichero"
                        fSAC(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSAC(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSAC(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSAC(ind).MnuTancar.Text = "C&errar"
                        fSAC(ind).MnuEdit.Text = "&Edición"
                        fSAC(ind).MnuModData.Text = "&Modificar datos"
                        fSAC(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSAC(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSAC(ind).MnuComm.Text = "&Comunicación"
                        fSAC(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSAC(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSAC(ind).TabControl.TabPages(0).Text = "General"
                        fSAC(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSAC(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSAC(ind).mnuFitxer.Text = "&File"
                        fSAC(ind).MnuRecuperar.Text = "&Load from file..."
                        fSAC(ind).MnuGuardar.Text = "&Save to file"
                        fSAC(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSAC(ind).MnuTancar.Text = "&Close"
                        fSAC(ind).MnuEdit.Text = "&Edit"
                        fSAC(ind).MnuModData.Text = "&Modify data"
                        fSAC(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSAC(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSAC(ind).MnuComm.Text = "&Comunication"
                        fSAC(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSAC(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSAC(ind).TabControl.TabPages(0).Text = "General"
                        fSAC(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSAC(ind).TabControl.TabPages(2).Text = "Timer"
                End Select
                ' Same twelve user controls as SVA, including UCHist.
                fSAC(ind).UCInfoGral.canviaIdioma()
                fSAC(ind).UCInterf.canviaIdioma()
                fSAC(ind).UCHist.canviaIdioma()
                fSAC(ind).UC420.canviaIdioma()
                fSAC(ind).UCMTRL1.canviaIdioma()
                fSAC(ind).UCMTRL2.canviaIdioma()
                fSAC(ind).UCMTRL3.canviaIdioma()
                fSAC(ind).UCTRL1.canviaIdioma()
                fSAC(ind).UCTRL2.canviaIdioma()
                fSAC(ind).UCTRL3.canviaIdioma()
                fSAC(ind).UCLog.canviaIdioma()
                fSAC(ind).UCDisplay.canviaIdioma()

            ' Identical captions to the other device windows; only the form array fSAD differs.
            Case "SAD"
                ' fSAD windows share msg(56) with SAB and add msg(68) on a second line, making
                ' them the DC twin of SAC.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSAD(ind).mnuFitxer.Text = "&Fitxer"
                        fSAD(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSAD(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSAD(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSAD(ind).MnuTancar.Text = "&Tancar"
                        fSAD(ind).MnuEdit.Text = "&Edició"
                        fSAD(ind).MnuModData.Text = "&Modificar dades"
                        fSAD(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSAD(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSAD(ind).MnuComm.Text = "&Comunicació"
                        fSAD(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSAD(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSAD(ind).TabControl.TabPages(0).Text = "General"
                        fSAD(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSAD(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSAD(ind).mnuFitxer.Text = "&Fichero"
                        fSAD(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSAD(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSAD(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSAD(ind).MnuTancar.Text = "C&errar"
                        fSAD(ind).MnuEdit.Text = "&Edición"
                        fSAD(ind).MnuModData.Text = "&Modificar datos"
                        fSAD(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSAD(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSAD(ind).MnuComm.Text = "&Comunicación"
                        fSAD(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSAD(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSAD(ind).TabControl.TabPages(0).Text = "General"
                        fSAD(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSAD(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSAD(ind).mnuFitxer.Text = "&File"
                        fSAD(ind).MnuRecuperar.Text = "&Load from file..."
                        fSAD(ind).MnuGuardar.Text = "&Save to file"
                        fSAD(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSAD(ind).MnuTancar.Text = "&Close"
                        fSAD(ind).MnuEdit.Text = "&Edit"
                        fSAD(ind).MnuModData.Text = "&Modify data"
                        fSAD(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSAD(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSAD(ind).MnuComm.Text = "&Comunication"
                        fSAD(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSAD(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSAD(ind).TabControl.TabPages(0).Text = "General"
                        fSAD(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSAD(ind).TabControl.TabPages(2).Text = "Timer"
                End Select
                ' Same twelve user controls as SVA, including UCHist.
                fSAD(ind).UCInfoGral.canviaIdioma()
                fSAD(ind).UCInterf.canviaIdioma()
                fSAD(ind).UCHist.canviaIdioma()
                fSAD(ind).UC420.canviaIdioma()
                fSAD(ind).UCMTRL1.canviaIdioma()
                fSAD(ind).UCMTRL2.canviaIdioma()
                fSAD(ind).UCMTRL3.canviaIdioma()
                fSAD(ind).UCTRL1.canviaIdioma()
                fSAD(ind).UCTRL2.canviaIdioma()
                fSAD(ind).UCTRL3.canviaIdioma()
                fSAD(ind).UCLog.canviaIdioma()
                fSAD(ind).UCDisplay.canviaIdioma()

            ' Identical captions to the other device windows; only the form array fSAJ differs.
            Case "SAJ"
                ' fSAJ windows share msg(56) with SAB and add msg(57), the 4-20mA loop phrase, on
                ' a second line.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSAJ(ind).mnuFitxer.Text = "&Fitxer"
                        fSAJ(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSAJ(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSAJ(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSAJ(ind).MnuTancar.Text = "&Tancar"
                        fSAJ(ind).MnuEdit.Text = "&Edició"
                        fSAJ(ind).MnuModData.Text = "&Modificar dades"
                        fSAJ(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSAJ(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSAJ(ind).MnuComm.Text = "&Comunicació"
                        fSAJ(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSAJ(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSAJ(ind).TabControl.TabPages(0).Text = "General"
                        fSAJ(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSAJ(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSAJ(ind).mnuFitxer.Text = "&Fichero"
                        fSAJ(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSAJ(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSAJ(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSAJ(ind).MnuTancar.Text = "C&errar"
                        fSAJ(ind).MnuEdit.Text = "&Edición"
                        fSAJ(ind).MnuModData.Text = "&Modificar datos"
                        fSAJ(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSAJ(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSAJ(ind).MnuComm.Text = "&Comunicación"
                        fSAJ(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSAJ(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSAJ(ind).TabControl.TabPages(0).Text = "General"
                        fSAJ(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSAJ(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSAJ(ind).mnuFitxer.Text = "&File"
                        fSAJ(ind).MnuRecuperar.Text = "&Load from file..."
                        fSAJ(ind).MnuGuardar.Text = "&Save to file"
                        fSAJ(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSAJ(ind).MnuTancar.Text = "&Close"
                        fSAJ(ind).MnuEdit.Text = "&Edit"
                        fSAJ(ind).MnuModData.Text = "&Modify data"
                        fSAJ(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSAJ(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSAJ(ind).MnuComm.Text = "&Comunication"
                        fSAJ(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSAJ(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSAJ(ind).TabControl.TabPages(0).Text = "General"
                        fSAJ(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSAJ(ind).TabControl.TabPages(2).Text = "Timer"
                End Select
                ' Same twelve user controls as SVA, including UCHist.
                fSAJ(ind).UCInfoGral.canviaIdioma()
                fSAJ(ind).UCInterf.canviaIdioma()
                fSAJ(ind).UCHist.canviaIdioma()
                fSAJ(ind).UC420.canviaIdioma()
                fSAJ(ind).UCMTRL1.canviaIdioma()
                fSAJ(ind).UCMTRL2.canviaIdioma()
                fSAJ(ind).UCMTRL3.canviaIdioma()
                fSAJ(ind).UCTRL1.canviaIdioma()
                fSAJ(ind).UCTRL2.canviaIdioma()
                fSAJ(ind).UCTRL3.canviaIdioma()
                fSAJ(ind).UCLog.canviaIdioma()
                fSAJ(ind).UCDisplay.canviaIdioma()

            ' Identical captions to the other device windows; only the form array fSHA differs.
            Case "SHA"
                ' fSHA windows are the tachometric relays: msg(47) in MissatgeDescriptiu and
                ' TBBSHA on the main toolbar.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSHA(ind).mnuFitxer.Text = "&Fitxer"
                        fSHA(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSHA(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSHA(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSHA(ind).MnuTancar.Text = "&Tancar"
                        fSHA(ind).MnuEdit.Text = "&Edició"
                        fSHA(ind).MnuModData.Text = "&Modificar dades"
                        fSHA(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSHA(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSHA(ind).MnuComm.Text = "&Comunicació"
                        fSHA(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSHA(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSHA(ind).TabControl.TabPages(0).Text = "General"
                        fSHA(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSHA(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSHA(ind).mnuFitxer.Text = "&Fichero"
                        fSHA(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSHA(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSHA(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSHA(ind).MnuTancar.Text = "C&errar"
                        fSHA(ind).MnuEdit.Text = "&Edición"
                        fSHA(ind).MnuModData.Text = "&Modificar datos"
                        fSHA(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSHA(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSHA(ind).MnuComm.Text = "&Comunicación"
                        fSHA(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSHA(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSHA(ind).TabControl.TabPages(0).Text = "General"
                        fSHA(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSHA(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSHA(ind).mnuFitxer.Text = "&File"
                        fSHA(ind).MnuRecuperar.Text = "&Load from file..."
                        fSHA(ind).MnuGuardar.Text = "&Save to file"
                        fSHA(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSHA(ind).MnuTancar.Text = "&Close"
                        fSHA(ind).MnuEdit.Text = "&Edit"
                        fSHA(ind).MnuModData.Text = "&Modify data"
                        fSHA(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSHA(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSHA(ind).MnuComm.Text = "&Comunication"
                        fSHA(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSHA(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSHA(ind).TabControl.TabPages(0).Text = "General"
                        fSHA(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSHA(ind).TabControl.TabPages(2).Text = "Timer"
                End Select
                ' Same twelve user controls as SVA, including UCHist.
                fSHA(ind).UCInfoGral.canviaIdioma()
                fSHA(ind).UCInterf.canviaIdioma()
                fSHA(ind).UCHist.canviaIdioma()
                fSHA(ind).UC420.canviaIdioma()
                fSHA(ind).UCMTRL1.canviaIdioma()
                fSHA(ind).UCMTRL2.canviaIdioma()
                fSHA(ind).UCMTRL3.canviaIdioma()
                fSHA(ind).UCTRL1.canviaIdioma()
                fSHA(ind).UCTRL2.canviaIdioma()
                fSHA(ind).UCTRL3.canviaIdioma()
                fSHA(ind).UCLog.canviaIdioma()
                fSHA(ind).UCDisplay.canviaIdioma()

            ' Identical captions to the other device windows; only the form array fSHG differs.
            Case "SHG"
                ' fSHG windows are the anemometric relays, msg(46) and TBBSHG. This is the last
                ' device Case; any formulari value not matched by now changes nothing.
                Select Case idiomaLocal
                    Case "CATALA"
                        fSHG(ind).mnuFitxer.Text = "&Fitxer"
                        fSHG(ind).MnuRecuperar.Text = "&Recuperar de fitxer..."
                        fSHG(ind).MnuGuardar.Text = "&Guardar a fitxer"
                        fSHG(ind).MnuGuardarCom.Text = "Guardar a fitxer &com..."
                        fSHG(ind).MnuTancar.Text = "&Tancar"
                        fSHG(ind).MnuEdit.Text = "&Edició"
                        fSHG(ind).MnuModData.Text = "&Modificar dades"
                        fSHG(ind).MnuAplicaCanvis.Text = "&Aplicar canvis"
                        fSHG(ind).MnuCancelaCanvis.Text = "&Cancelar modificacions"
                        fSHG(ind).MnuComm.Text = "&Comunicació"
                        fSHG(ind).MnuRecuperarAparell.Text = "&Recuperar dades del aparell"
                        fSHG(ind).MnuEnviarAparell.Text = "&Enviar canvis al aparell"

                        fSHG(ind).TabControl.TabPages(0).Text = "General"
                        fSHG(ind).TabControl.TabPages(1).Text = "Mode de treball"
                        fSHG(ind).TabControl.TabPages(2).Text = "Temporització"

                    Case "ESPAÑOL"
                        fSHG(ind).mnuFitxer.Text = "&Fichero"
                        fSHG(ind).MnuRecuperar.Text = "&Recuperar de fichero..."
                        fSHG(ind).MnuGuardar.Text = "&Guardar en fichero"
                        fSHG(ind).MnuGuardarCom.Text = "Guardar en fichero &como..."
                        fSHG(ind).MnuTancar.Text = "C&errar"
                        fSHG(ind).MnuEdit.Text = "&Edición"
                        fSHG(ind).MnuModData.Text = "&Modificar datos"
                        fSHG(ind).MnuAplicaCanvis.Text = "&Aplicar cambios"
                        fSHG(ind).MnuCancelaCanvis.Text = "&Cancelar modificaciones"
                        fSHG(ind).MnuComm.Text = "&Comunicación"
                        fSHG(ind).MnuRecuperarAparell.Text = "&Capturar datos del aparato"
                        fSHG(ind).MnuEnviarAparell.Text = "&Enviar datos al aparato"

                        fSHG(ind).TabControl.TabPages(0).Text = "General"
                        fSHG(ind).TabControl.TabPages(1).Text = "Modo de trabajo"
                        fSHG(ind).TabControl.TabPages(2).Text = "Temporización"

                    Case "ENGLISH"
                        fSHG(ind).mnuFitxer.Text = "&File"
                        fSHG(ind).MnuRecuperar.Text = "&Load from file..."
                        fSHG(ind).MnuGuardar.Text = "&Save to file"
                        fSHG(ind).MnuGuardarCom.Text = "Save to file &as..."
                        fSHG(ind).MnuTancar.Text = "&Close"
                        fSHG(ind).MnuEdit.Text = "&Edit"
                        fSHG(ind).MnuModData.Text = "&Modify data"
                        fSHG(ind).MnuAplicaCanvis.Text = "&Apply changes"
                        fSHG(ind).MnuCancelaCanvis.Text = "&Cancel modifications"
                        fSHG(ind).MnuComm.Text = "&Comunication"
                        fSHG(ind).MnuRecuperarAparell.Text = "&Obtain data from device"
                        fSHG(ind).MnuEnviarAparell.Text = "&Send data to device"

                        fSHG(ind).TabControl.TabPages(0).Text = "General"
                        fSHG(ind).TabControl.TabPages(1).Text = "Working mode"
                        fSHG(ind).TabControl.TabPages(2).Text = "Timer"
                End Select
                ' Same twelve user controls as SVA, including UCHist.
                fSHG(ind).UCInfoGral.canviaIdioma()
                fSHG(ind).UCInterf.canviaIdioma()
                fSHG(ind).UCHist.canviaIdioma()
                fSHG(ind).UC420.canviaIdioma()
                fSHG(ind).UCMTRL1.canviaIdioma()
                fSHG(ind).UCMTRL2.canviaIdioma()
                fSHG(ind).UCMTRL3.canviaIdioma()
                fSHG(ind).UCTRL1.canviaIdioma()
                fSHG(ind).UCTRL2.canviaIdioma()
                fSHG(ind).UCTRL3.canviaIdioma()
                fSHG(ind).UCLog.canviaIdioma()
                fSHG(ind).UCDisplay.canviaIdioma()

        End Select
    End Sub

    ''' <summary>
    ''' Fills the message table for idiomaLocal, then the display table through TextesAparell. Only
    ''' CATALA, ESPAÑOL and ENGLISH refill msg; any other value leaves msg as it was. Each index
    ''' means the same thing in all three branches, and MissatgeDescriptiu and other readers fetch
    ''' entries by number. A new entry must therefore take the same index in every branch, and
    ''' existing entries must never be renumbered. An index a branch skips keeps the text of the
    ''' language applied before it.
    ''' </summary>
    Public Sub CanviIdioma(ByVal idiomaLocal As String)
        ' The three Case strings are the same ones canviIdiomaFormulari and TextesAparell test. A
        ' language string therefore has to be spelled identically in all three places for msg, txt
        ' and the forms to change together. Each assignment overwrites its entry, so calling twice
        ' with the same language leaves the same table.
        Select Case idiomaLocal
            Case "CATALA"
                ' msg(0) to msg(18) are short communication and status texts. Indices 19-45,
                ' 58-59, 85-99 and 227-300 are not assigned by this sub in any language.
                msg(0) = "Establint comunicacions ..."
                ' msg(1) ends with a space, so text appended after it stays one space away;
                ' Analitzant node followed by 5 reads Analitzant node 5.
                msg(1) = "Analitzant node "
                msg(2) = "Final de recerca"
                msg(3) = "S'ha establert comunicació"
                ' msg(4) to msg(6) are the connection, reception and checksum errors; the word
                ' checksum stays untranslated in all three languages.
                msg(4) = "Error de connexió"
                msg(5) = "Error de recepció"
                msg(6) = "Error de checksum"
                ' msg(7) to msg(9) report a port opened and a read or a send completed.
                msg(7) = "Port obert"
                msg(8) = "Lectura correcte"
                msg(9) = "Enviament correcte"
                ' msg(10) and msg(11) are full sentences without a final stop, about a device
                ' mismatch and about a missing confirmation of sent data.
                msg(10) = "L'aparell no coincideix amb l'informació del formulari"
                msg(11) = "L'aparell no confirma la recepció de l'informació enviada"
                ' msg(12) to msg(15) name working states. msg(15) is Offline in every language,
                ' the word that msg(127) writes in capitals.
                msg(12) = "Mode programació"
                msg(13) = "mode RS232"
                msg(14) = "mode RS485"
                msg(15) = "Offline"
                ' msg(16) is the untitled name and msg(17) the timeout text.
                msg(16) = "Sense títol"
                msg(17) = "Temporització expirada"
                ' Ends in ".dgt" in every language; keep that suffix when editing any of the three
                ' translations.
                msg(18) = "Sense conexió.dgt"

                ' msg(46) to msg(57) are the first-line family descriptions chosen by device type
                ' in MissatgeDescriptiu: 46 SHG, 47 SHA, 48 SVI, 49 SVH, 50 SNI, 51 SVA, 52 SVP,
                ' 53 SVO, 54 SVC, 55 SAA and SAC, 56 SAB, SAD and SAJ. msg(57) is the second line
                ' added for SAJ.
                msg(46) = "Relé anomètric"
                msg(47) = "Relé tacomètric"
                msg(48) = "Relé de tensió contínua de rang extés"
                msg(49) = "Relé de tensió monofàsica de rang extés"
                msg(50) = "Relé de nivell"
                msg(51) = "Relé de tensió monofàsica"
                msg(52) = "Relé de tensió trifàsica amb neutre"
                msg(53) = "Relé de tensió trifàsica sense neutre"
                msg(54) = "Relé de tensió en CC"
                msg(55) = "Relé d'intensitat en corrent altern"
                msg(56) = "Relé d'intensitat en corrent contínuo"
                msg(57) = "per a bucle de corrent 4-20mA"
                ' msg(60) to msg(63) are the bus texts chosen by the model code's seventh
                ' character: 0, 3, 4 and 8 in that order. Like msg(64) to msg(68), they start with
                ' a space that becomes the indent of their line in MissatgeDescriptiu.
                msg(60) = " sense bus de comunicació"
                msg(61) = " amb comunicació RS232"
                msg(62) = " amb comunicació en bucle 4-20mA"
                msg(63) = " amb comunicació RS485"
                ' Spaces on both sides set the relay count off from the text around it; for
                ' example " amb " & "2" & " relés" gives " amb 2 relés".
                msg(64) = " amb "
                ' MissatgeDescriptiu drops the last character of this entry when the
                ' device has a single relay. Any translation must keep the leading space and be
                ' the singular plus one final letter.
                msg(65) = " relés"
                msg(66) = " de fins a 80 mòduls"
                ' Followed directly by the Gama value, so the colon and the trailing space belong
                ' to this entry.
                msg(67) = " Gama: "
                ' Second line for SAC and SAD descriptions, placed right after the AC or DC
                ' current wording.
                msg(68) = " a través d'un shunt extern"

                ' msg(69) to msg(84) are magnitude and reading names, and msg(84) labels the
                ' modules found.
                msg(69) = "Referencia rebuda"
                ' msg(70) to msg(83) are magnitude names in sentence case. TextesAparell keeps
                ' capitalised forms of most of the same magnitudes in txt, for instance Capacitat
                ' here against CAPACITAT in txt(9).
                msg(70) = "Capacitat"
                msg(71) = "Volum"
                msg(72) = "Temperatura"
                msg(73) = "Resistència"
                msg(74) = "Tensió"
                msg(75) = "Intensitat"
                msg(76) = "Freqüència"
                msg(77) = "Component contínua"
                ' msg(78) Mòduls is the plain name, msg(84) adds detectats, and msg(189) labels
                ' the installed modules.
                msg(78) = "Mòduls"
                msg(79) = "Arrissat"
                msg(80) = "Velocitat de gir"
                msg(81) = "Velocitat del vent"
                msg(82) = "Proporció"
                msg(83) = "Pressió"
                msg(84) = "Mòduls detectats"

                ' Ends with a space so the text placed after it stays separated from the last
                ' word.
                msg(100) = "Encara no està disponible l'interficie per el model "
                ' Multi-line message: the vbCrLf pairs produce blank lines between paragraphs.
                ' Keep them when retranslating so the three languages lay out alike.
                msg(101) = "No s'ha trobat cap aparell connectat." & vbCrLf & vbCrLf & _
                           "Si existeix alguna connexió física, revisi els cables i" & vbCrLf & _
                           "els connectors i torni a executar una recerca." & vbCrLf & vbCrLf & _
                           "En cas de persistir el problema, posis en contacte amb" & vbCrLf & _
                           "el seu distribuidor."
                msg(102) = "No s'ha pogut establir una comunicació satisfactòria" & vbCrLf & _
                           "amb l'equip que hi ha connectat." & vbCrLf & vbCrLf & _
                           "Revisi els cables i els connectors i torni a connectar." & vbCrLf & _
                           "En cas de persistir el problema, posis en contacte amb" & vbCrLf & _
                           "el seu distribuidor."
                ' msg(103) and msg(104) are two halves of one sentence. The trailing space of the
                ' first and the leading space of the second set off what goes between them, e.g.
                ' "Número de port " & "3" & " no disponible."
                msg(103) = "Número de port "
                msg(104) = " no disponible."
                msg(105) = "Canviar ara de mode de funcionament"
                msg(106) = "Cercar ara nous aparells"
                ' Starts in lower case because it continues a sentence instead of opening one;
                ' keep the first word lower case in every language.
                msg(107) = "tancarà les finestres que hi hagi obertes." & vbCrLf & vbCrLf & _
                           "Vol guardar les dades d'aquests aparells?"
                ' msg(108) is the bare confirmation question, and msg(121) ends with the same
                ' question after a blank line.
                msg(108) = "Està segur?"
                msg(109) = "Excedit el número màxim d'aparells."
                msg(110) = "Número de moduls superior al número de moduls instal·lats."
                ' msg(111) and msg(145) share their first line and differ in the second: msg(111)
                ' says the operation is not possible, while msg(145) asks whether to save anyway.
                msg(111) = "Les dades emplenades en el formulari, no són correctes" & vbCrLf & _
                           "L'operació sol·licitada no és possible"
                ' msg(112), msg(113), msg(119), msg(122), msg(123), msg(167) and msg(168) are
                ' sentence fragments with their own spaces at the edges. Removing those spaces
                ' runs the joined words together.
                msg(112) = " és superior al màxim possible: "
                msg(113) = " ha de ser un valor numèric: "
                ' msg(114) is an upper-case word, ATENCIÓ, ATENCIÓN or ATTENTION. msg(115) and
                ' msg(116) are a statement about unsaved data and the question that follows it.
                msg(114) = "ATENCIÓ"
                msg(115) = "Les dades no guardades es perderàn."
                msg(116) = "Vol guardar-les al disc?"
                msg(117) = "Els dispositius no coincideixen."
                msg(118) = "El tipus d'aparells no coincideix."
                msg(119) = " és inferior al mínim possible: "
                ' msg(120) is the single word for time.
                msg(120) = "Temps"
                msg(121) = "S'enviaràn les dades cap a l'aparell." & vbCrLf & vbCrLf & _
                           "Està segur?"
                ' msg(122) and msg(123) bracket a count of decimals, e.g. " ha de tenir " & "2" &
                ' " decimals. ".
                msg(122) = " ha de tenir "
                msg(123) = " decimals. "
                ' msg(124) follows the pattern of msg(105) and msg(106), a verb followed by ara.
                ' msg(125) and msg(126) are full sentences without a final stop.
                msg(124) = "Tancar ara l'aplicació"
                msg(125) = "Ha seleccionat finalitzar fenviRio"
                msg(126) = "Operació cancelada per l'usuari"
                ' msg(127) is two paragraphs split by a blank line. Its first line ends with a
                ' space before the line break, which does not show on screen.
                msg(127) = "No s'ha detectat cap port sèrie disponible per a " & vbCrLf & _
                           "comunicar amb els aparells." & vbCrLf & vbCrLf & _
                           "El sistema romandrá en mode de funcionament OFFLINE"
                ' msg(128) and msg(129) share their second line, an install request, and differ
                ' only in the program named in the first line.
                msg(128) = "fenviRio requereix Acrobat Reader." & vbCrLf & _
                           "Instal·li l'aplicació per a continuar"
                msg(129) = "fenviRio requereix IExplore." & vbCrLf & _
                           "Instal·li l'aplicació per a continuar"
                msg(130) = "Referència"
                ' Ends with ": " so the port name or number placed after it reads as the value of
                ' the sentence.
                msg(131) = "El port configurat no es troba disponible en aquest ordinador" & vbCrLf & _
                            "S'ha assignat el primer port disponible: "
                ' msg(132) names the options window's second tab by its caption; see the
                ' FormOpcions branch of canviIdiomaFormulari before renaming either.
                msg(132) = "Adeqüi aquesta dada a la instal·lació o viceversa" & vbCrLf & _
                            "Revisi-ho a la pestanya de 'Ports comunicació' del menú 'opcions'"
                ' msg(133) lists the affected controls on their own lines between blank lines, and
                ' msg(152) uses the same layout with one item.
                msg(133) = "Canviar aquesta dada pot alterar el valor dels seguents controls: " & vbCrLf & _
                            vbCrLf & "Factor corrector (Offset)" & vbCrLf & "Punts de detecció i reposició de màxima i de mínima" & vbCrLf & vbCrLf & _
                            "Revisi-ho."
                ' msg(134) equals the first line of msg(131), except that seleccionat replaces
                ' configurat.
                msg(134) = "El port seleccionat no es troba disponible en aquest ordinador"
                ' Starts with a space, since the node number comes in front of it.
                msg(135) = " és un número de node ja utilitzat a la instalació." & vbCrLf & _
                           "Esculli algún altre número de node"

                ' msg(136) to msg(138) read as one notice: invalid magnitude and unit data, the
                ' consequence that nothing can be sent, and a request to note the details.
                msg(136) = "La informació referent a magnitud i unitats no és vàlida."
                msg(137) = "No es podràn enviar dades a l'aparell."
                msg(138) = "Prengui nota de les seguents dades, i contacti al seu distribuidor per a solucionar-ho"

                ' msg(139) reports a mismatch of ranges. msg(117), msg(118) and msg(158) report
                ' mismatches of devices, device types and relay counts in the same short form.
                msg(139) = "Les games no coincideixen."
                ' Ends with two line breaks so any text appended after it starts below a blank
                ' line.
                msg(140) = "Les versions no coincideixen." & vbCrLf & vbCrLf
                ' msg(141) and msg(142) are labels for two version values; msg(141) ends with ": "
                ' and msg(142) with a space.
                msg(141) = "versió fenviRio: "
                msg(142) = "versió aparell "
                ' msg(143) ends with ': ' like msg(141), so whatever is appended after it is set
                ' off. msg(144) uses the upper-case RELÉ that msg(213) also uses.
                msg(143) = "Error en el paràmetre: "
                msg(144) = "Corresponent al RELÉ"

                msg(145) = "Les dades emplenades en el formulari, no són correctes" & vbCrLf & _
                           "Vol gravar les dades igualment?"

                ' msg(146), unlike msg(140), has no trailing line breaks.
                msg(146) = "Versions amb configuracions totalment compatibles."
                ' msg(147) ends with the question that msg(164) also holds, but on the line right
                ' after its text, not after a blank line as in msg(161) to msg(163).
                msg(147) = "El dispositiu original no presenta" & vbCrLf & _
                           "la funcionalitat d'alarma per desviació de freqüència." & vbCrLf & _
                           "No es transferirà." & vbCrLf & _
                           "Vol actualitzar igualment la configuració de l'equip?"
                ' msg(148) is a two-line yes or no question about remembering a folder per device
                ' type.
                msg(148) = "Vol recordar aquesta carpeta per a guardar/recuperar pròxims fitxers de configuració" & vbCrLf & _
                           "per a aquest tipus de dispositiu?"
                ' msg(149) and msg(150) are a warning and its question about restarting the
                ' inspector; msg(151) asks about stopping it while capture is running.
                msg(149) = "El contingut de l'última inspecció es perdrà."
                msg(150) = "Està segur que vol reiniciar l'inspector?"
                msg(151) = "S'està emplenant el llistat de captura de dades." & vbCrLf & vbCrLf & _
                           "Vol aturar igualment l'inspector?"
                msg(152) = "Canviar l'anemometre utilitzat, modifica el valor dels seguents controls: " & vbCrLf & _
                           vbCrLf & "Punts de detecció i reposició de màxima i de mínima" & vbCrLf & vbCrLf & _
                           "Revisi-ho."

                ' msg(153) and msg(154) are the singular and plural forms of the same heading, and
                ' both end with a colon.
                msg(153) = "El següent dispositiu no pot ser llegit correctament:"
                msg(154) = "Els següents dispositius no poden ser llegits correctament:"
                ' msg(155) is a full sentence about reading while in edit mode, and msg(156) asks
                ' to confirm a deletion.
                msg(155) = "No es poden llegir les dades del dispositiu mentre estem en mode edició."
                msg(156) = "Està segur que vol esborrar-la?"
                ' msg(157) has two lines, the second asking for at least one selected magnitude.
                msg(157) = "No hi ha cap magnitud seleccionada per a generar l'inspecció." & vbCrLf & _
                           "Seleccioni'n una, com a mínim."
                msg(158) = "El número de relés associats no coincideix."
                ' msg(159) and msg(160) are the added and removed versions of the same notice.
                ' Each ends with a single vbCrLf, so appended text starts on the next line with no
                ' blank line.
                msg(159) = "A les pantalles d'estat s'ha afegit l'opció de veure la intensitat en mA." & vbCrLf & _
                            "La funcionalitat 'veure pantalla' s'adaptarà a la nova situació." & vbCrLf
                msg(160) = "A les pantalles d'estat, s'ha eliminat l'opció de veure l'intensitat en mA." & vbCrLf & _
                            "La funcionalitat 'veure pantalla' s'adaptarà a la nova situació." & vbCrLf
                ' msg(161) to msg(163) each describe a configuration change in two lines, followed
                ' by a blank line and the msg(164) question. A new notice of this kind can reuse
                ' that layout.
                msg(161) = "El FONS d'ESCALA pasa a tenir un número configurable de decimals." & vbCrLf & _
                            "La informació s'adaptarà per mantenir el fons d'escala original." & vbCrLf & vbCrLf & _
                            "Vol actualitzar igualment la configuració de l'equip?"
                msg(162) = "El FONS D'ESCALA deixa de tenir part decimal." & vbCrLf & _
                            "La dada es truncarà directament." & vbCrLf & vbCrLf & _
                            "Vol actualitzar igualment la configuració de l'equip?"
                msg(163) = "La funcionalitat de alarma per desviació de freqüència desapareix." & vbCrLf & _
                            "La configuració s'adaptarà a la nova situació." & vbCrLf & vbCrLf & _
                            "Vol actualitzar igualment la configuració de l'equip?"
                ' msg(164) holds, on its own, the closing question of msg(147) and msg(161) to
                ' msg(163).
                msg(164) = "Vol actualitzar igualment la configuració de l'equip?"
                ' msg(165) and msg(166) end with two line breaks so the question appended after
                ' them sits below a blank line.
                msg(165) = "El rang de corrent admesa per mínima s'amplia d'una decena a una centena del fons d'escala." & vbCrLf & vbCrLf
                msg(166) = "El rang de corrent admesa per mínima es redueix d'una centena a una decena del fons d'escala." & vbCrLf & vbCrLf
                ' msg(167) ends without a trailing space while msg(168) ends with one, so whatever
                ' follows msg(167) has to bring its own leading space.
                msg(167) = " no pot tenir"
                msg(168) = " ha de tenir "
                ' msg(169) labels the magnitude tied to the loop, and msg(170) is an upper-case
                ' heading.
                msg(169) = "Magnitud associada al bucle"
                msg(170) = "PROPORCIÓ MANUAL"
                ' msg(171) is the only entry in this range that starts in lower case.
                msg(171) = "selecciona per a incloure la lectura al llistat"
                ' msg(172) and msg(173) are a mode word and an upper-case heading.
                msg(172) = "Continu"
                msg(173) = "HISTÒRIC"
                ' msg(174) to msg(183) are the peak readings; most put a maximum word before a
                ' magnitude from msg(74) to msg(81). msg(176) uses the minimum word for frequency,
                ' and msg(180) and msg(181) carry the F-F suffix of msg(216) and msg(217).
                msg(174) = "Màxima intensitat"
                msg(175) = "Màxima freqüència"
                msg(176) = "Mínima freqüència"
                msg(177) = "Màxim component continua"
                msg(178) = "Màxim arrissat"
                msg(179) = "Màxima tensió"
                msg(180) = "Màxima tensió F-F"
                msg(181) = "Màxim desequilibri F-F"
                msg(182) = "Màxima velocitat de gir"
                msg(183) = "Màxima velocitat del vent"

                'Constants dels formularis fils fSAA (...) fils
                msg(184) = "INFORMACIÓ GENERAL"
                ' Under the upper-case heading msg(184), msg(185) to msg(196) are field labels in
                ' sentence case. msg(194) Offset and msg(195) Shunt are the same word in all three
                ' languages.
                msg(185) = "Descripció"
                msg(186) = "Versió"
                msg(187) = "Node"
                msg(188) = "Alarma per desviació freqüència"
                msg(189) = "Móduls instal·lats"
                msg(190) = "Fons d'escala"
                msg(191) = "Magnitud"
                msg(192) = "Unitats"
                msg(193) = "Anemòmetre"
                msg(194) = "Offset"
                msg(195) = "Shunt"
                msg(196) = "Valor mínim"

                ' msg(197) to msg(204) label the interface section. msg(203) and msg(204) are the
                ' long and short forms of the same three time units, in the same order.
                msg(197) = "INTERFÍCIE"
                msg(198) = "Idioma"
                msg(199) = "Bloqueig"
                msg(200) = "Veure pantalla"
                msg(201) = "Refresc pantalla"
                msg(202) = "Interval"
                msg(203) = "segons/minuts/hores"
                msg(204) = "Seg/Min/Hr"

                ' msg(205) to msg(226) are button, heading and column captions; the upper-case
                ' entries are headings.
                msg(205) = "Gravar"
                msg(206) = "Gravar com..."
                msg(207) = "Esborrar"
                ' msg(207) to msg(210) are single-verb action captions for delete, stop, pause and
                ' start.
                msg(208) = "Aturar"
                msg(209) = "Pausar"
                msg(210) = "Iniciar"
                ' msg(211) and msg(212) are upper-case headings for minimum and maximum, msg(213)
                ' is the relay heading, and msg(214) is a four-character abbreviation ending in a
                ' full stop.
                msg(211) = "MÍNIM"
                msg(212) = "MÀXIM"
                msg(213) = "RELÉ"
                msg(214) = "Rep."
                msg(215) = "Seqüència"
                ' msg(216) to msg(219) are phase-to-phase and phase-to-neutral captions, written
                ' F-F and F-N here. English uses P-P and P-N, and txt uses the Li-Lj and Li-N
                ' forms.
                msg(216) = "Tensió F-F"
                msg(217) = "Desequilibri F-F"
                msg(218) = "Tensió F-N"
                msg(219) = "Desequilibri F-N"
                ' msg(220) and msg(221) describe relay state and relay contact in sentence case.
                msg(220) = "Relé en alarma"
                msg(221) = "Contacte del relé"
                ' msg(222) to msg(224) are upper-case headings for detection, release and start.
                msg(222) = "DETECCIÓ"
                msg(223) = "REPOSICIÓ"
                msg(224) = "ARRANC"
                ' msg(225) and msg(226) are the mode label and the active state.
                msg(225) = "Mode"
                msg(226) = "Actiu"

            ' Must cover the same indices as the Catalan branch. An index skipped here keeps the
            ' text of the language applied before.
            Case "ESPAÑOL"
                msg(0) = "Estableciendo comunicaciones ..."
                ' Spanish keeps the edge spaces of the Catalan entries. msg(1), msg(103) and
                ' msg(67) end with one and msg(64) has one on each side, while msg(104) and
                ' msg(135) begin with one.
                msg(1) = "Analizando nodo "
                msg(2) = "Final de búsqueda"
                msg(3) = "Se ha establecido conexión"
                msg(4) = "Error de conexión"
                msg(5) = "Error de recepción"
                msg(6) = "Error de checksum"
                msg(7) = "Puerto abierto"
                msg(8) = "Lectura correcta"
                msg(9) = "Envio correcto"
                msg(10) = "El aparato no coincide con la información del formulario"
                msg(11) = "El aparato no confirma la recepción de la información enviada"
                msg(12) = "Modo programación"
                msg(13) = "Modo RS232"
                msg(14) = "Modo RS485"
                msg(15) = "Offline"
                msg(16) = "Sin título"
                msg(17) = "Temporización expirada"
                ' msg(18) keeps the .dgt suffix here too.
                msg(18) = "Sin conexión.dgt"

                msg(46) = "Relé anométrico"
                msg(47) = "Relé tacométrico"
                msg(48) = "Relé de tensión continua de rango extendido"
                msg(49) = "Relé de tensión monofásica de rango extendido"
                msg(50) = "Relé de nivel"
                msg(51) = "Relé de tensión monofásica"
                msg(52) = "Relé de tensión trifásica con neutro"
                msg(53) = "Relé de tensión trifásica sin neutro"
                msg(54) = "Relé de tensión en CC"
                msg(55) = "Relé de intensidad en corriente alterna"
                msg(56) = "Relé de intensidad en corriente continua"
                msg(57) = "para bucle de corriente 4-20mA"
                msg(60) = " sin bus de comunicación"
                msg(61) = " con comunicación RS232"
                msg(62) = " con comunicación en bucle 4-20mA"
                msg(63) = " con comunicación RS485"
                msg(64) = " con "
                ' With one relay, MissatgeDescriptiu cuts msg(65) from " relés" to " relé", so a
                ' Spanish single-relay line reads " con 1 relé".
                msg(65) = " relés"
                msg(66) = " de hasta 80 módulos"
                ' msg(67) keeps the Catalan word Gama, with the same leading space, colon and
                ' trailing space.
                msg(67) = " Gama: "
                msg(68) = " a través de un shunt externo"

                msg(69) = "Referencia recibida"
                msg(70) = "Capacidad"
                msg(71) = "Volumen"
                msg(72) = "Temperatura"
                msg(73) = "Resistencia"
                msg(74) = "Tensión"
                msg(75) = "Intensidad"
                msg(76) = "Frecuencia"
                msg(77) = "Componente contínua"
                msg(78) = "Módulos"
                msg(79) = "Rizado"
                msg(80) = "Velocidad de giro"
                msg(81) = "Velocidad del viento"
                msg(82) = "Proporción"
                msg(83) = "Pressión"
                msg(84) = "Módulos detectados"

                ' msg(100) ends with a space after modelo, like the Catalan and English entries.
                msg(100) = "Todavia no está disponible el interface para el modelo "
                msg(101) = "No se ha encontrado ningún aparato conectado." & vbCrLf & vbCrLf & _
                           "Si existe alguna conexión física, revise los cables y" & vbCrLf & _
                           "los conectores i vuelva a ejecutar una búsqueda." & vbCrLf & vbCrLf & _
                           "En caso de persistir el problema, póngase en contacte con" & vbCrLf & _
                           "su distribuidor."
                msg(102) = "No se ha podido establecer una comunicación satisfactoria" & vbCrLf & _
                           "con el equipo que está conectado." & vbCrLf & vbCrLf & _
                           "Revise los cables y los conectores y vuelva a conectar." & vbCrLf & _
                           "En caso de persistir el problema, póngase en contacte con" & vbCrLf & _
                           "su distribuidor."
                msg(103) = "Número de puerto "
                msg(104) = " no disponible."
                msg(105) = "Cambiar ahora de modo de funcionamiento"
                msg(106) = "Buscar ahora nuevos aparatos"
                ' msg(107) starts in lower case here as well, with cerrará.
                msg(107) = "cerrará las ventanas que haya abiertas." & vbCrLf & vbCrLf & _
                           "¿Quiere guardar los datos de estos aparatos?"
                msg(108) = "¿Está seguro?"
                msg(109) = "Excedido el número máximo de aparatos."
                msg(110) = "Número de modulos superior al número de modulos instalados."
                msg(111) = "Los datos en el formulario, no son correctos" & vbCrLf & _
                    "La operación solicitada no es posible"
                msg(112) = " es superior al máximo permitido: "
                msg(113) = " tiene que ser un valor numérico: "
                msg(114) = "ATENCIÓN"
                msg(115) = "Los datos no guardados se perderán."
                msg(116) = "¿Quiere guardarlos en el disco?"
                msg(117) = "Los aparatos no coinciden."
                msg(118) = "El tipo de los aparatos no coincide."
                msg(119) = " es inferior al mínimo posible: "
                msg(120) = "Tiempo"
                msg(121) = "Se enviarán los datos hacia el aparato." & vbCrLf & _
                           "¿Está seguro?"
                ' msg(122) and msg(123) bracket a count, for example " tiene que tener " & "2" & "
                ' decimales. ".
                msg(122) = " tiene que tener "
                msg(123) = " decimales. "
                msg(124) = "Cerrar ahora la aplicación"
                msg(125) = "Ha seleccionado finalizar fenviRio"
                msg(126) = "Operación cancelada por el usuario"
                msg(127) = "No se ha detectado ningún puerto serie disponible para " & vbCrLf & _
                           "comunicar con los aparatos." & vbCrLf & vbCrLf & _
                           "El sistema se mantendrá en modo de funcionamiento OFFLINE"
                ' msg(128) and msg(129) are written on one source line each, with the same
                ' two-line result as the Catalan entries.
                msg(128) = "fenviRio requiere Acrobat Reader." & vbCrLf & "Instale la aplicación para continuar"
                msg(129) = "fenviRio requiere IExplore." & vbCrLf & "Instále la aplicación para continuar"
                msg(130) = "Referencia"
                msg(131) = "El puerto configurado no se encuentra disponible en este ordenador" & vbCrLf & _
                            "Se ha asignado el primer puerto disponible: "
                msg(132) = "Adecue este dato a la instalación o viceversa" & vbCrLf & _
                            "Reviselo en la pestaña 'Puertos comunicación' del menú 'opciones'"
                msg(133) = "Cambiar este dato puede alterar el valor de los siguientes controles:" & vbCrLf & _
                            vbCrLf & "Factor corrector (Offset)" & vbCrLf & "Puntos de detección y reposición de máxima y de mínima" & vbCrLf & vbCrLf & _
                            "Revíselo."
                msg(134) = "El puerto seleccionado no se encuentra disponible en este ordenador"
                msg(135) = " es un número de nodo ya utilizado en la instalación." & vbCrLf & _
                           "Escoja otro número de nodo"

                msg(136) = "La información referente a magnitud y unidades no es válida."
                msg(137) = "No se podrán enviar datos al aparato."
                msg(138) = "Tome nota de las siguientes datos, y contacte con su distribuidor para solucionarlo"

                msg(139) = "Las gamas no coinciden."
                msg(140) = "Las versiones no coinciden." & vbCrLf & vbCrLf
                msg(141) = "versión fenviRio: "
                msg(142) = "versión aparato "
                msg(143) = "Error en el parámetro: "
                msg(144) = "Correspondiente al RELÉ "

                msg(145) = "Los datos en el formulario, no son correctos" & vbCrLf & _
                           "Desea grabar los datos igualmente?"

                msg(146) = "Versiones con configuraciones totalmente compatibles."
                msg(147) = "El dispositivo original no presenta" & vbCrLf & _
                           "la funcionalidad de alarma por desviación de frecuencia." & vbCrLf & _
                           "No se transferirá." & vbCrLf & _
                           "Deseas actualizar igualmente la configuración del equipo?"
                msg(148) = "Quiere recordar esta carpeta para guardar/recuperar próximos ficheros de configuración" & vbCrLf & _
                           "para este tipo de dispositivo?"
                msg(149) = "El contenido de la última inspección se perderá."
                msg(150) = "Está seguro que desea reiniciar el inspector?"
                msg(151) = "Se está rellenando el listado de captura de datos." & vbCrLf & vbCrLf & _
                           "Desea detener igualmente el inspector?"

                msg(152) = "Cambiar el anemometro utilizado, modifica el valor de los siguientes controles: " & vbCrLf & _
                           vbCrLf & "Puntos de detección y reposición de máxima y de mínima" & vbCrLf & vbCrLf & _
                           "Reviselo."

                msg(153) = "El siguiente dispositivo no se puede leer correctamente:"
                msg(154) = "Los siguientes dispositivos no se pueden leer correctamente:"
                msg(155) = "No se pueden leer los datos del dispositivo mientras estamos en modo edición."
                msg(156) = "Está seguro que desea borrarla?"
                msg(157) = "No hay ninguna magnitud seleccionada para generar la inspección." & vbCrLf & _
                            "Seleccione una, como mínimo."
                msg(158) = "El número de relés asociadoss no coincide."
                msg(159) = "En las pantallas de estado se ha añadido la opción de ver la intensidad en mA." & vbCrLf & _
                            "La funcionalidad 'ver pantalla' se adaptará a la nueva situación." & vbCrLf
                msg(160) = "En las pantallas de estado se ha eliminado la opción de ver la intensidad en mA." & vbCrLf & _
                            "La funcionalidad 'ver pantalla' se adaptará a la nueva situación." & vbCrLf
                msg(161) = "El FONDO de ESCALA pasa a tener un número configurable de decimales." & vbCrLf & _
                            "La información se adaptará para mantener el fondo de escala original." & vbCrLf & vbCrLf & _
                            "Desea actualizar igualmente la configuración del equipo?"
                msg(162) = "El FONDO de ESCALA deja de tener parte decimal." & vbCrLf & _
                            "El dato se truncará directamente." & vbCrLf & vbCrLf & _
                            "Desea actualizar igualmente la configuración del equipo?"
                msg(163) = "La funcionalidad de alarma por desviación de frecuencia desaparece." & vbCrLf & _
                            "La configuración se adaptará a la nueva situación." & vbCrLf & vbCrLf & _
                            "Desea actualizar igualmente la configuración del equipo?"
                msg(164) = "Desea actualizar igualmente la configuración del equipo?"
                msg(165) = "El rango de intensidad permitida por mínima se amplia de una decena una centena del fondo de escala." & vbCrLf & vbCrLf
                msg(166) = "El rango de corriente admitida por mínima se reduce de una centena a una decena del fondo de escala." & vbCrLf & vbCrLf
                ' msg(167) and msg(168) follow the Catalan spacing: no trailing space on the
                ' first, one on the second.
                msg(167) = " no puede tener"
                msg(168) = " tiene que tener "
                msg(169) = "Magnitud asociada al bucle"
                msg(170) = "PROPORCIÓN MANUAL"
                msg(171) = "selecciona para incluir la lectura al listado"
                msg(172) = "Continuo"
                msg(173) = "HISTORICO"
                msg(174) = "Máxima intensidad"
                msg(175) = "Máxima frecuencia"
                msg(176) = "Mínima frecuencia"
                msg(177) = "Máximo componente continua"
                msg(178) = "Máximo rizado"
                msg(179) = "Máxima tensión"
                msg(180) = "Máxima tensión F-F"
                msg(181) = "Máximo desequilibrio F-F"
                msg(182) = "Máxima velocidad de giro"
                msg(183) = "Máxima velocidad del viento"

                'Constants dels formularis fils fSAA (...) fils
                msg(184) = "INFORMACIÓN GENERAL"
                msg(185) = "Descripción"
                msg(186) = "Versión"
                msg(187) = "Nodo"
                msg(188) = "Alarma por desviación frecuencia"
                msg(189) = "Módulos instalados"
                msg(190) = "Fondo de escala"
                msg(191) = "Magnitud"
                msg(192) = "Unidades"
                msg(193) = "Anemómetro"
                msg(194) = "Offset"
                msg(195) = "Shunt"
                msg(196) = "Valor mínimo"

                ' msg(203) lists the same three units as txt(25) to txt(27) in TextesAparell, in
                ' lower case and separated by slashes.
                msg(197) = "INTERFAZ"
                msg(198) = "Idioma"
                msg(199) = "Bloqueo"
                msg(200) = "Ver pantalla"
                msg(201) = "Refresco pantalla"
                msg(202) = "Intervalo"
                msg(203) = "segundos/minutos/horas"
                msg(204) = "Seg/Min/Hr"

                msg(205) = "Grabar"
                msg(206) = "Grabar com..."
                msg(207) = "Borrar"
                msg(208) = "Detener"
                msg(209) = "Pausar"
                msg(210) = "Iniciar"
                msg(211) = "MÍNIMO"
                msg(212) = "MÁXIMO"
                msg(213) = "RELÉ"
                msg(214) = "Rep."
                msg(215) = "Secuencia"
                msg(216) = "Tensión F-F"
                msg(217) = "Desequilibrio F-F"
                msg(218) = "Tensión F-N"
                msg(219) = "Desequilibrio F-N"
                msg(220) = "Relé en alarma"
                msg(221) = "Contacto del relé"
                msg(222) = "DETECCIÓN"
                msg(223) = "REPOSICIÓN"
                msg(224) = "ARRANQUE"
                msg(225) = "Modo"
                msg(226) = "Activo"

            ' Must cover the same indices as the Catalan branch. An index skipped here keeps the
            ' text of the language applied before.
            Case "ENGLISH"
                msg(0) = "Setting up communications ..."
                ' msg(1) ends with a space, so appended text follows Testing node after one space.
                msg(1) = "Testing node "
                msg(2) = "End of search"
                msg(3) = "Connection has been found"
                msg(4) = "Connection error"
                msg(5) = "Reception error"
                msg(6) = "Checksum error"
                msg(7) = "Port opened"
                msg(8) = "Data received OK"
                msg(9) = "Data send OK"
                msg(10) = "Device signature doesn't match Form information"
                msg(11) = "Device does not confirm data reception"
                msg(12) = "Programming mode"
                msg(13) = "RS2322 mode"
                msg(14) = "RS485 mode"
                msg(15) = "Offline"
                msg(16) = "Untitled"
                msg(17) = "Timeout expired"
                msg(18) = "Unplugged.dgt"

                msg(46) = "Anemometer relay"
                msg(47) = "Tacomethric relay"
                msg(48) = "Extended range DC voltage relay"
                msg(49) = "Extended range single phase votlage relay"
                msg(50) = "Level control relay"
                msg(51) = "Single phase voltage relay"
                msg(52) = "Three-phase voltage relay with neutral"
                msg(53) = "Three-phase voltage relay without neutral"
                msg(54) = "DC voltage relay"
                msg(55) = "AC current relay"
                msg(56) = "DC current relay"
                msg(57) = "for a 4-20mA current loop"
                msg(60) = " without communication bus"
                msg(61) = " with RS232 bus comunication"
                msg(62) = " with 4-20mA loop communication bus"
                msg(63) = " with RS485 communication bus"
                ' msg(64) has spaces on both sides, so a three-relay line reads " with 3 relays".
                msg(64) = " with "
                ' MissatgeDescriptiu drops the last character of this entry for a
                ' single relay.
                msg(65) = " relays"
                msg(66) = " with up to 80 modules"
                ' msg(67) is Range in English, the word LblGama uses on fNewOpen.
                msg(67) = " Range: "
                msg(68) = " through external shunt"

                msg(69) = "Reference received"
                msg(70) = "Capacity"
                msg(71) = "Volume"
                msg(72) = "Temperature"
                msg(73) = "Resistance"
                msg(74) = "Voltage"
                msg(75) = "Current"
                msg(76) = "Frequency"
                msg(77) = "DC component"
                msg(78) = "Modules"
                msg(79) = "Ripple"
                msg(80) = "Rotation speed"
                msg(81) = "Wind speed"
                msg(82) = "Proportion"
                msg(83) = "Pressure"
                msg(84) = "Detected modules"

                ' msg(100) ends with a space after model, like its Catalan and Spanish
                ' counterparts.
                msg(100) = "Still not available the interface for the model "
                msg(101) = "No-one connected device has been found" & vbCrLf & vbCrLf & _
                           "If exists a physical connection, review the cables and" & vbCrLf & _
                           "the connectors and repeat the search again." & vbCrLf & vbCrLf & _
                           "If the problem still remains, please contact with" & vbCrLf & _
                           "your local distributor."
                msg(102) = "It was not possible to get a successful communication" & vbCrLf & _
                           "with the remote equipment." & vbCrLf & vbCrLf & _
                           "Review the cables and the connectors and repeat the operation." & vbCrLf & _
                           "If the problem still remains, please contact with" & vbCrLf & _
                           "your local distributor."
                ' msg(103) and msg(104) give, for example, "Port number " & "3" & " not
                ' available.".
                msg(103) = "Port number "
                msg(104) = " not available."
                msg(105) = "Changing now the working mode"
                msg(106) = "Searching now new devices"
                msg(107) = "will close the windows that were opened." & vbCrLf & vbCrLf & _
                           "Do you want to save the data of these devices"
                msg(108) = "Are you sure?"
                msg(109) = "Maximum number of devices exceeded."
                msg(110) = "Number of modules above the number of installed modules."
                msg(111) = "Data in the formulary is not correct" & vbCrLf & _
                          "The requested operation is not allowed"
                msg(112) = " is higher than the maximum allowed value: "
                msg(113) = " must be a numberical value: "
                msg(114) = "ATTENTION"
                msg(115) = "The unsaved data will be lost."
                msg(116) = "Do you want to save it to file?"
                msg(117) = "The devices doesn't match."
                msg(118) = "The device's type doesn't match."
                msg(119) = " is lower than the minimum allowed value: "
                msg(120) = "Time"
                msg(121) = "Data will be sent to the device." & vbCrLf & _
                           "Are you sure?"
                ' msg(122) and msg(123) give, for example, " must have " & "2" & " decimals. ".
                msg(122) = " must have "
                msg(123) = " decimals. "
                msg(124) = "Closing now the application"
                msg(125) = "You have selected to finish fenviRio"
                msg(126) = "Operation cancelled by the user"
                msg(127) = "No comunication port has been found to " & vbCrLf & "connect to the devices." & vbCrLf & vbCrLf & _
                           "The system will keep in OFFLINE working mode"
                msg(128) = "fenviRio requieres Acrobat Reader." & vbCrLf & "Install it to continue"
                msg(129) = "fenviRio requieres IExplore." & vbCrLf & "Install it to continue"
                msg(130) = "Reference"
                msg(131) = "The configured port is not available in this computer" & vbCrLf & _
                            "The first available port has been assigned: "
                msg(132) = "Adapt this data to the installation or vice versa" & vbCrLf & _
                            "Check it in the 'Communication ports' tab in the 'Options' menu"
                msg(133) = "Changing this item may alter the values of the following controls:" & vbCrLf & _
                            vbCrLf & "Offset" & vbCrLf & "Detection and release points of maximum and minimum" & vbCrLf & vbCrLf & _
                            "Check it."
                msg(134) = "The selected port is not available in this computer"
                msg(135) = " is already used in the net as a node number" & vbCrLf & _
                           "choose any other node number"

                msg(136) = "The magnitude and units information is not valid."
                msg(137) = "The data could not be sent to the device."
                msg(138) = "Take note of the following data and contact your distributor to solve it"

                msg(139) = "The ranges doesn't match."
                msg(140) = "The versions doesn't match." & vbCrLf & vbCrLf
                msg(141) = "fenviRio version: "
                msg(142) = "device version "
                msg(143) = "Parameter error: "
                ' msg(144) uses the upper-case RELAY that msg(213) also uses in English.
                msg(144) = "Belonging to RELAY"

                msg(145) = "Data in the formulary is not correct" & vbCrLf & _
                           "Do you really wish to save data?"

                msg(146) = "Completely configuration compatible versions."
                msg(147) = "The original device does not support" & vbCrLf & _
                           "alarm because of frequency deviation functionality." & vbCrLf & _
                           "It will not be transfered." & vbCrLf & _
                           "Do you also like to update the device's configuration?"
                msg(148) = "Do you like keeping this folder to save/load next configuration files" & vbCrLf & _
                           "for that kind of devices?"
                msg(149) = "The last inpection will be lost."
                msg(150) = "Are you sure to re-init the inspector?"
                msg(151) = "The capture data log is filling in." & vbCrLf & vbCrLf & _
                           "Do you really want to stop inspector anyway?"
                msg(152) = "Changing the used anenometre may alter the values of the following controls:" & vbCrLf & _
                            vbCrLf & "Detection and release points of maximum and minimum" & vbCrLf & vbCrLf & _
                            "Check it."

                msg(153) = "The following device cannot be read correctly:"
                msg(154) = "The following devices cannot be read correctly:"
                msg(155) = "Device data could not be read while in editing mode."
                msg(156) = "Are you sure to delete it?"
                msg(157) = "There is no magnitude selected to create the inspection." & vbCrLf & _
                            "Select one, at least."
                msg(158) = "Then associated relays number doesn't match."
                msg(159) = "A mA current screen option has been added in the status screen." & vbCrLf & _
                            "The 'see screen' funcionallity will adapt to the new situation." & vbCrLf
                msg(160) = "The mA current screen option has been eliminated from the status screen." & vbCrLf & _
                            "The 'see screen' funcionallity will adapt to the new situation." & vbCrLf
                msg(161) = "The TOP OF SCALE become having configurable decimal numbers." & vbCrLf & _
                            "Data will adapt to keep the original top of scale." & vbCrLf & vbCrLf & _
                            "Do you also like to update the device's configuration?"
                msg(162) = "The TOP OF SCALE eliminates decimal numbers." & vbCrLf & _
                            "Data will truncate the original top of scale." & vbCrLf & vbCrLf & _
                            "Do you also like to update the device's configuration?"
                msg(163) = "The alarm on frequency desviation disappears." & vbCrLf & _
                            "Data will adapt to the new situation." & vbCrLf & vbCrLf & _
                            "Do you also like to update the device's configuration?"
                msg(164) = "Do you also like to update the device's configuration?"
                ' msg(165) and msg(166) end with two line breaks, like their Catalan counterparts.
                msg(165) = "The current range for the minimum value is extended from a decade to a hundred portion of the top of escale." & vbCrLf & vbCrLf
                msg(166) = "The current range for the minimum value is limited to a decade, instead of a hundred portion of the top of escale." & vbCrLf & vbCrLf
                msg(167) = " can not have"
                msg(168) = " must have "
                msg(169) = "Loop related magnitude"
                msg(170) = "MANUAL RATE"
                msg(171) = "select it to add the value to the list"
                msg(172) = "Continuous"
                msg(173) = "HISTORICAL"
                msg(174) = "Maximum current"
                msg(175) = "Maximum frequency"
                msg(176) = "Minimum frequency"
                msg(177) = "Maximum DC component"
                msg(178) = "Maximum ripple"
                msg(179) = "Maximum voltage"
                msg(180) = "Maximum P-P voltage"
                msg(181) = "Maximum P-P imbalance"
                msg(182) = "Maximum rotation speed"
                msg(183) = "Maximum wind spped"

                'Constants dels formularis fils fSAA (...) fils
                msg(184) = "GENERAL INFORMATION"
                msg(185) = "Description"
                msg(186) = "Version"
                msg(187) = "Node"
                msg(188) = "Alarm by frequency deviation"
                msg(189) = "Installed modules"
                msg(190) = "Top of scale"
                msg(191) = "Magnitude"
                msg(192) = "Units"
                msg(193) = "Anemometre"
                msg(194) = "Offset"
                msg(195) = "Shunt"
                msg(196) = "Minimum value"

                msg(197) = "INTERFACE"
                ' msg(198) is Language, the same word as the English caption of fOpcions's third
                ' tab.
                msg(198) = "Language"
                msg(199) = "Lock"
                msg(200) = "See screen"
                msg(201) = "Screen refresh"
                msg(202) = "Interval"
                msg(203) = "seconds/minuts/hours"
                msg(204) = "Sec/Min/Hr"

                msg(205) = "Save"
                msg(206) = "Save as..."
                msg(207) = "Delete"
                msg(208) = "Stop"
                msg(209) = "Pause"
                msg(210) = "Start"
                msg(211) = "MINIMUM"
                msg(212) = "MAXIMUM"
                msg(213) = "RELAY"
                ' msg(214) is Rel. in English, still four characters with a final stop.
                msg(214) = "Rel."
                msg(215) = "Sequence"
                ' English writes the phase pairs as P-P and P-N, matching msg(180) and msg(181).
                msg(216) = "P-P Voltage"
                msg(217) = "P-P Unbalance"
                msg(218) = "P-N Voltage"
                msg(219) = "P-N Unbalance"
                msg(220) = "Relay in alarm"
                msg(221) = "Relay's contact"
                msg(222) = "DETECTION"
                msg(223) = "RELEASE"
                msg(224) = "START UP"
                msg(225) = "Mode"
                msg(226) = "Active"
        End Select
        ' Runs whatever idiomaLocal is. The language-independent unit symbols in txt are therefore
        ' always written, even when msg kept its previous language because no branch above
        ' matched.
        TextesAparell(idiomaLocal)
    End Sub

    ''' <summary>
    ''' Fills txt with the texts and units used for the device display. The common unit symbols are
    ''' written first and unconditionally; the Select then sets the language-dependent entries.
    ''' CanviIdioma passes its language straight through, so a FRANÇAIS value reaches its branch
    ''' here while msg keeps its previous language. A value with no branch leaves the
    ''' language-dependent entries as they were, which is Nothing on first use.
    ''' </summary>
    Public Sub TextesAparell(ByVal Idioma As String)
        ' Indices 40-46, 49-55 and 61-65 hold unit symbols shared by every language. The
        ' language-dependent units sit at 47-48, 56-60 and 66-69, since they carry ca/cc or ac/dc
        ' suffixes or a localized abbreviation.
        txt(40) = "ºC"
        ' Temperature units take 40 to 42, resistance units 43 and 44, and the voltage units V and
        ' mV 45 and 46.
        txt(41) = "ºK"
        txt(42) = "ºF"
        txt(43) = "ohm"
        txt(44) = "Kohm"
        txt(45) = "V"
        txt(46) = "mV"
        ' Frequency units take 49 and 50, and the volume units l, daL, hl, m³ and dm³ take 51 to
        ' 55.
        txt(49) = "Hz"
        txt(50) = "KHz"
        txt(51) = "l"
        txt(52) = "daL"
        txt(53) = "hl"
        txt(54) = "m³"
        txt(55) = "dm³"
        ' Index 61 holds the percent sign, 62 holds Kcm, and 63 to 65 hold the pressure units bar,
        ' mbr and psi.
        txt(61) = "%"
        txt(62) = "Kcm"
        txt(63) = "bar"
        txt(64) = "mbr"
        txt(65) = "psi"

        ' This Select has five Cases, ESPAÑOL, ENGLISH, FRANÇAIS, CATALA and NORGE, two more than
        ' CanviIdioma. The order of the Cases does not matter because each label is distinct.
        Select Case Idioma
            Case "ESPAÑOL"
                ' Indices 0-16 are screen and magnitude names, 20-29 are states and time units,
                ' and 30-39 are phase readings. Indices 17-19 and 36 are not assigned by this sub,
                ' and txt(8) holds the same text in every branch.
                txt(0) = "PANT USUARIO"
                txt(1) = "MODULOS"
                txt(2) = "PROPORCION"
                txt(3) = "MAGNITUD"
                txt(4) = "TENSIÓN"
                txt(5) = "FRECUENCIA"
                txt(6) = "COMP. CONTINUA"
                txt(7) = "RIZADO"
                txt(8) = "unidades"
                txt(9) = "CAPACIDAD"
                txt(10) = "VOLUMEN"
                txt(11) = "TEMPERATURA"
                txt(12) = "RESISTENCIA"
                txt(13) = "INTENSIDAD"
                txt(14) = "VELOC.GIRO"
                txt(15) = "VELOC. VIENTO"
                txt(16) = "PRESIÓN"
                ' txt(20) to txt(24) are state words, and txt(25) to txt(27) are the capitalised
                ' forms of the three time units in msg(203).
                txt(20) = "ACTIVADO"
                txt(21) = "DESACTIVADO"
                txt(22) = "ANULADO"
                txt(23) = "RETARDADO"
                txt(24) = "INSTANTANEO"
                txt(25) = "SEGUNDOS"
                txt(26) = "MINUTOS"
                txt(27) = "HORAS"
                ' txt(28) and txt(29) are the relay off and on states, with OFF and ON kept in
                ' English.
                txt(28) = "RELE OFF"
                txt(29) = "RELE ON"
                ' Phase-to-phase readings at 30 to 32 run L1-L3, L2-L3, L1-L2, and
                ' phase-to-neutral readings at 33 to 35 run L1-N to L3-N.
                txt(30) = "TENSIÓN L1-L3"
                txt(31) = "TENSIÓN L2-L3"
                txt(32) = "TENSIÓN L1-L2"
                txt(33) = "TENSIÓN L1-N"
                txt(34) = "TENSIÓN L2-N"
                txt(35) = "TENSIÓN L3-N"
                ' txt(37) and txt(38) use the |Li-Lj| and |Li-N| notation for the two unbalance
                ' readings, and txt(39) names the phase cycle.
                txt(37) = "DESEQ. |Li-Lj|"
                txt(38) = "DESEQ. |Li-N|"
                txt(39) = "CICLO FASES"
                ' Current and voltage units carry the type of supply in the local abbreviation,
                ' ca/cc here against ac/dc in English.
                txt(47) = "A(ca)"
                txt(48) = "mA(ca)"
                txt(56) = "kA(ca)"
                txt(57) = "A(cc)"
                txt(58) = "kA(cc)"
                txt(59) = "mA(cc)"
                txt(60) = "V(ca)"
                txt(66) = "mca"
                txt(67) = "V(cc)"
                txt(68) = "mV(cc)"
                txt(69) = "mV(ca)"

            Case "ENGLISH"
                ' Same indices as the Spanish branch. Keep every language on the same index set so
                ' no entry keeps a previous language's text.
                txt(0) = "USER SCREEN"
                txt(1) = "MODULES"
                txt(2) = "PROPORTION"
                txt(3) = "MAGNITUDE"
                txt(4) = "VOLTAGE"
                txt(5) = "FREQUENCY"
                txt(6) = "DC COMPONENT"
                txt(7) = "RIPPLE"
                txt(8) = "unidades"
                txt(9) = "CAPACITY"
                txt(10) = "VOLUME"
                txt(11) = "TEMPERATURE"
                txt(12) = "RESISTANCE"
                txt(13) = "CURRENT"
                txt(14) = "ROT.SPEED"
                txt(15) = "WIND SPEED"
                txt(16) = "PRESSURE"
                ' In English, txt(20) to txt(29) hold the state, time unit and relay words, in
                ' capitals like the other branches.
                txt(20) = "OPERATIVE"
                txt(21) = "NON OPERATIVE"
                txt(22) = "CANCELLED"
                txt(23) = "DELAYED"
                txt(24) = "INSTANTANEOUS"
                txt(25) = "SECONDS"
                txt(26) = "MINUTES"
                txt(27) = "HOURS"
                txt(28) = "RELAY OFF"
                txt(29) = "RELAY ON"
                txt(30) = "L1-L3 VOLTAGE"
                txt(31) = "L2-L3 VOLTAGE"
                txt(32) = "L1-L2 VOLTAGE"
                txt(33) = "L1-N VOLTAGE"
                txt(34) = "L2-N VOLTAGE"
                txt(35) = "L3-N VOLTAGE"
                txt(37) = "UNBAL. |Li-Lj|"
                txt(38) = "UNBAL. |Li-N|"
                txt(39) = "PHASES CYCLE"
                ' English current and voltage units use ac and dc suffixes where the Spanish and
                ' Catalan branches use ca and cc.
                txt(47) = "A(ac)"
                txt(48) = "mA(ac)"
                txt(56) = "kA(ac)"
                txt(57) = "A(dc)"
                txt(58) = "kA(dc)"
                txt(59) = "mA(dc)"
                txt(60) = "V(ac)"
                txt(66) = "msw"
                txt(67) = "V(dc)"
                txt(68) = "mV(dc)"
                txt(69) = "mV(ac)"

            Case "FRANÇAIS"
                ' FRANÇAIS fills the same indices as the Spanish branch. Its units at 47 to 60 and
                ' 67 to 69 are the same strings as in the English branch.
                txt(0) = "ECRAN USAGER"
                txt(1) = "MODULES"
                txt(2) = "PROPORTION"
                txt(3) = "MAGNITUDE"
                txt(4) = "TENSIÓ"
                txt(5) = "FREQÜÈNCIA"
                txt(6) = "COMP. CONTÍNUA"
                txt(7) = "BOUCLE"
                txt(8) = "unidades"
                txt(9) = "CAPACITE"
                txt(10) = "VOLUMEE"
                txt(11) = "TEMPERATURE"
                txt(12) = "RESISTIVITE"
                txt(13) = "INTENSITE"
                txt(14) = "TOUR.VITESSE"
                txt(15) = "VENT VITESSE"
                txt(16) = "PRESSION"
                txt(20) = "ACTIVE"
                txt(21) = "DESACTIVE"
                txt(22) = "ANNULE"
                txt(23) = "RETARDE"
                txt(24) = "INSTANTANE"
                txt(25) = "SECONDS"
                txt(26) = "MINUTES"
                txt(27) = "HOURS"
                txt(28) = "RELAIS OFF"
                txt(29) = "RELAIS ON"
                txt(30) = "TENSION L1-L3"
                txt(31) = "TENSION L2-L3"
                txt(32) = "TENSION L1-L2"
                txt(33) = "TENSION L1-N"
                txt(34) = "TENSION L2-N"
                txt(35) = "TENSION L3-N"
                txt(37) = "DESEQ. |Li-Lj|"
                txt(38) = "DESEQ. |Li-N|"
                txt(39) = "CYCLE PHASES"
                txt(47) = "A(ac)"
                txt(48) = "mA(ac)"
                txt(56) = "kA(ac)"
                txt(57) = "A(dc)"
                txt(58) = "kA(dc)"
                txt(59) = "mA(dc)"
                txt(60) = "V(ac)"
                txt(66) = "mce"
                txt(67) = "V(dc)"
                txt(68) = "mV(dc)"
                txt(69) = "mV(ac)"

            ' Same indices as the Spanish branch, in Catalan.
            Case "CATALA"
                ' Catalan units at 47 to 69 are the same strings as the Spanish ones, ca and cc
                ' suffixes and mca included.
                txt(0) = "PANT USUARI"
                txt(1) = "MODULS"
                txt(2) = "PROPORCIO"
                txt(3) = "MAGNITUD"
                txt(4) = "TENSIÓ"
                txt(5) = "FREQÜÈNCIA"
                txt(6) = "COMP. CONTÍNUA"
                txt(7) = "ARRISSAT"
                txt(8) = "unidades"
                txt(9) = "CAPACITAT"
                txt(10) = "VOLUM"
                txt(11) = "TEMPERATURA"
                txt(12) = "RESISTENCIA"
                txt(13) = "INTENSITAT"
                txt(14) = "VEL.GIR"
                txt(15) = "VELOCITAT VENT"
                txt(16) = "PRESSIÓ"
                txt(20) = "ACTIVAT"
                txt(21) = "DESACTIVAT"
                txt(22) = "ANULAT"
                txt(23) = "RETARDAT"
                txt(24) = "INSTANTANI"
                txt(25) = "SEGONS"
                txt(26) = "MINUTS"
                txt(27) = "HORES"
                txt(28) = "RELE OFF"
                txt(29) = "RELE ON"
                txt(30) = "TENSIÓ L1-L3"
                txt(31) = "TENSIÓ L2-L3"
                txt(32) = "TENSIÓ L1-L2"
                txt(33) = "TENSIÓ L1-N"
                txt(34) = "TENSIÓ L2-N"
                txt(35) = "TENSIÓ L3-N"
                txt(37) = "DESEQ. |Li-Lj|"
                txt(38) = "DESEQ. |Li-N|"
                txt(39) = "CICLE FASES"
                txt(47) = "A(ca)"
                txt(48) = "mA(ca)"
                txt(56) = "kA(ca)"
                txt(57) = "A(cc)"
                txt(58) = "kA(cc)"
                txt(59) = "mA(cc)"
                txt(60) = "V(ca)"
                txt(66) = "mca"
                txt(67) = "V(cc)"
                txt(68) = "mV(cc)"
                txt(69) = "mV(ca)"

            ' NORGE matches but assigns nothing. After the common unit symbols above, txt(0) to
            ' txt(39) and the language-dependent units keep the previous language's texts, or stay
            ' Nothing if no other language has been applied.
            Case "NORGE"

        End Select
    End Sub

    ''' <summary>
    ''' Builds a multi-line description of the device in slot NodeActiu from msg, so CanviIdioma
    ''' must have filled msg first. Otherwise only line breaks, the relay count and the Gama value
    ''' come out. Worked example in Catalan: type SAC, NumReles 2, model with 8 at index 6. The
    ''' lines are "Relé d'intensitat en corrent altern", " a través d'un shunt extern", " amb 2
    ''' relés", " Gama: " followed by the Gama value, and " amb comunicació RS485". The leading
    ''' spaces come from the msg entries themselves.
    ''' </summary>
    Public Function MissatgeDescriptiu() As String
        ' CursorLocal collects the description. Each part appended below carries its own line
        ' break, so the order of the += steps is the order of the lines.
        Dim CursorLocal As String
        ' A device type not listed below leaves CursorLocal as Nothing. VB string concatenation
        ' treats Nothing as empty, so the result then starts with a bare line break instead of
        ' throwing.
        Select Case TipusDevice(NodeActiu)
            Case "SAA" : CursorLocal = msg(55)
            Case "SAB" : CursorLocal = msg(56)
            Case "SAC" : CursorLocal = msg(55) & vbCrLf & msg(68)
            Case "SAD" : CursorLocal = msg(56) & vbCrLf & msg(68)
            ' msg(57) has no leading space while msg(68) has one. The SAJ second line therefore
            ' starts at the margin, and the SAC and SAD second lines are indented by one space.
            Case "SAJ" : CursorLocal = msg(56) & vbCrLf & msg(57)
            Case "SNI" : CursorLocal = msg(50)
            Case "SVA" : CursorLocal = msg(51)
            Case "SVC" : CursorLocal = msg(54)
            Case "SVH" : CursorLocal = msg(49)
            Case "SVI" : CursorLocal = msg(48)
            Case "SVO" : CursorLocal = msg(53)
            Case "SVP" : CursorLocal = msg(52)
            Case "SHA" : CursorLocal = msg(47)
            Case "SHG" : CursorLocal = msg(46)
        End Select
        ' msg(64) opens the relay line; the count and msg(65) follow on the same line.
        CursorLocal += vbCrLf & msg(64)
        ' Any count other than 1 takes the plural branch: 0 gives " amb 0 relés" and 3 gives " amb
        ' 3 relés".
        If NumReles(NodeActiu) = 1 Then
            ' With one relay the plural ending is dropped by removing the last
            ' character of msg(65). For example, " relés" becomes " relé", giving " amb 1 relé".
            ' msg(65) must therefore not be empty in any language, or
            ' Substring throws ArgumentOutOfRangeException. The plural also has to be the singular
            ' plus one trailing letter for this cut to give a word.
            CursorLocal += CStr(NumReles(NodeActiu)) & msg(65).Substring(0, msg(65).Length - 1) & vbCrLf
        Else : CursorLocal += CStr(NumReles(NodeActiu)) & msg(65) & vbCrLf
        End If
        ' The line break here closes the Gama line whether or not a bus text follows. If no bus
        ' text is added, the description ends with a line break.
        CursorLocal += msg(67) & Gama(NodeActiu) & vbCrLf
        ' The seventh character of the model code (index 6) selects the bus text. Model(NodeActiu)
        ' must be at least seven characters long or Substring throws ArgumentOutOfRangeException.
        ' A character other than 0, 3, 4 or 8 appends nothing, so the description then ends with
        ' the line break that closes the Gama line.
        Select Case Model(NodeActiu).Substring(6, 1)
            ' With 3 at index 6, msg(61) closes the description, so the returned text ends with
            ' the bus phrase and no line break, for example " amb comunicació RS232" in Catalan.
            Case "0" : CursorLocal += msg(60)
            Case "3" : CursorLocal += msg(61)
            Case "4" : CursorLocal += msg(62)
            Case "8" : CursorLocal += msg(63)
        End Select
        ' Nothing is trimmed, so the leading spaces from msg entries and any final line break
        ' reach the caller as built.
        Return CursorLocal
    End Function

    ''' <summary>
    ''' Applies the global Idioma setting across the application. msg and txt are refilled first and
    ''' the main window second. Only when canvi is True is every open device window retranslated: a
    ''' window counts as open when fActiu(i) is True, slot i runs from 0 to 30, and TipusDevice(i)
    ''' chooses the form array. With canvi False the tables and the main window change while open
    ''' device windows keep their old captions.
    ''' </summary>
    Public Sub ConfigIdioma(ByVal canvi As Boolean)
        Dim i As Integer

        ' msg and txt are refilled before any form is touched, so every step after this sees the
        ' new language in both tables.
        CanviIdioma(Idioma)
        ' Nothing is passed for the Integer ind and becomes 0; the principal branch does not read
        ' it.
        canviIdiomaFormulari("principal", Idioma, Nothing)
        If canvi = True Then
            ' Walks all 31 slots, 0 to 30, so fActiu, TipusDevice and the form arrays for every
            ' type must accept index 30.
            ' Each window's controls read their own record through NodeActiu, so it points at the
            ' slot being translated and is given back afterwards.
            Dim actiu As Integer = NodeActiu
            For i = 0 To 30
                ' Only slots with fActiu(i) True are touched; for any other slot neither
                ' TipusDevice(i) nor a form array is read.
                If fActiu(i) = True Then
                    ' Worked example: with slots 3 and 7 open and NodeActiu 7 on entry, NodeActiu
                    ' becomes 3, then 7, and the line after the loop restores 7.
                    NodeActiu = i
                    ' The device type code is passed as the form name. Each code stored in
                    ' TipusDevice must match one of the device Case labels in
                    ' canviIdiomaFormulari, or the window is silently left in its old language.
                    ' Menus, tab captions and user controls are all translated before the
                    ' TextesCaixes call below.
                    canviIdiomaFormulari(TipusDevice(i), Idioma, i)
                    ' TextesCaixes runs after canviIdiomaFormulari for the same window, so it
                    ' finds msg, txt and the window captions already in the new language. A slot
                    ' whose type is missing from this list gets its captions translated but no
                    ' TextesCaixes call.
                    Select Case TipusDevice(i)
                        ' fSAA(i) here uses the same index that canviIdiomaFormulari received as
                        ' ind, so both calls work on the same window.
                        Case "SAA" : fSAA(i).TextesCaixes()
                        Case "SAB" : fSAB(i).TextesCaixes()
                        Case "SAC" : fSAC(i).TextesCaixes()
                        Case "SAD" : fSAD(i).TextesCaixes()
                        Case "SAJ" : fSAJ(i).TextesCaixes()
                        Case "SNI" : fSNI(i).TextesCaixes()
                        Case "SVA" : fSVA(i).TextesCaixes()
                        Case "SVC" : fSVC(i).TextesCaixes()
                        Case "SVH" : fSVH(i).TextesCaixes()
                        Case "SVI" : fSVI(i).TextesCaixes()
                        Case "SVO" : fSVO(i).TextesCaixes()
                        Case "SVP" : fSVP(i).TextesCaixes()
                        Case "SHA" : fSHA(i).TextesCaixes()
                        Case "SHG" : fSHG(i).TextesCaixes()
                    End Select
                End If
            Next
            ' Restoring from actiu returns NodeActiu to the slot that was active on entry, whether
            ' or not that slot was open.
            NodeActiu = actiu
        End If
    End Sub
End Module
