''' <summary>
''' Holds the German user-interface texts for the program: captions for a context menu and its
''' channel submenu, a file-dialog filter and extension, message-box texts, version labels, column
''' markers and status labels. Many messages are split into fragments with leading or trailing
''' spaces, so that a workbook name, a sheet name or a channel number can be joined in between.
''' Every member except cBarKontextName is a public field rather than a constant, so all of them
''' form module-wide state that any code may reassign at run time.
''' </summary>
Module ExcelStrings

    'Kontextmenü-Specs

    Public cMenueName As String = "&GalnoRix Interface"
    ''' <summary>
    ''' This is the only constant here, so it alone cannot be reassigned and can be used wherever a
    ''' compile-time value is required.
    ''' </summary>
    Public Const cBarKontextName As String = "MeinKontextmenue"
    Public cBarKontextName0 As String = "          KANAL"
    Public cBarKontextName1 As String = "Anfangszelle Setzen"
    Public cBarKontextName2 As String = "Indexspalte Setzen"
    Public cBarKontextName3 As String = "Wertespalte Setzen"
    Public cBarKontextName4 As String = "Messzeitspalte Setzen"
    Public cBarKontextName5 As String = "Messdatumspalte Setzen"
    Public cBarKontextName6 As String = "Anfangszelle Löschen"
    Public cBarKontextName7 As String = "GalnoRix Interface"
    Public cBarMenueName0 As String = "Eingabekanal Wählen"
    Public cBarMenueName1 As String = "Kontextmenue Ändern"
    Public cBarMenueName2 As String = "Kontextmenue Zurücksetzen"
    ''' <summary>
    ''' The channel entries run from Kanal 1 to Kanal 6, the same six channels as the K1 to K6
    ''' collision prefixes further down.
    ''' </summary>
    Public cBarMenueName3 As String = "Kanal 1"
    Public cBarMenueName4 As String = "Kanal 2"
    Public cBarMenueName5 As String = "Kanal 3"
    Public cBarMenueName6 As String = "Kanal 4"
    Public cBarMenueName7 As String = "Kanal 5"
    Public cBarMenueName8 As String = "Kanal 6"

    'Dialog-Specs

    Public cDialogFilter As String = "Excel-Dateien (*.xls),*.xls"
    Public cDialogEndung As String = ".xls"

    Public msgBoxEndExcel As String = "Wollen Sie Excel wirklich schließen?"
    ''' <summary>
    ''' The trailing space here and the leading space in msgBoxEndBook2 leave room for a workbook
    ''' name placed between the two.
    ''' </summary>
    Public msgBoxEndBook1 As String = "Arbeitsmappe "
    Public msgBoxEndBook2 As String = " ohne zu speichern schliessen?"
    Public msgBoxChooseBook As String = "Bitte wählen Sie eine Arbeitsmappe bzw. ein Arbeitsblatt aus."
    Public msgBoxFehler As String = "Fehler: "
    ''' <summary>
    ''' msgBoxEntfBook1 has no trailing space, so joining it directly to msgBoxEntfBook2 runs two
    ''' words together; msgBoxEntfBook2 ends with a space to take the channel number.
    ''' </summary>
    Public msgBoxEntfBook1 As String = "Eine Arbeitsmappe wurde entfernt, bitte wählen"
    Public msgBoxEntfBook2 As String = "Sie die Arbeitsmappe für Kanal "
    Public msgBoxEntfBook3 As String = " neu."
    Public msgBoxSchliessen As String = "Wollen Sie das Programm wirklich beenden?"

    Public msgBoxGleicheTab As String = "Messzeitspalte und Anfangszelle müssen in der gleichen Tabelle sein."
    Public msgBoxZuerstAnfangszelle As String = "Wählen Sie bitte zuerst die Anfanszelle aus."
    ''' <summary>
    ''' These three fragments begin and end with the commas and spaces needed around two inserted
    ''' names.
    ''' </summary>
    Public msgBoxAlleElemente As String = "Alle Elemente dieser Messung, müssen in "
    Public msgBoxArbeitsblattes As String = ", des Arbeitsblattes "
    Public msgBoxDefiniert As String = ", definiert werden."
    ''' <summary>
    ''' The four column messages end with a space for the channel number, and msgBoxReserviert
    ''' starts with a space to follow it; msgBoxReserviert1 has none, which suits
    ''' msgBoxGewaehlteBereich because that text already ends with a space.
    ''' </summary>
    Public msgBoxSpalteMesskanal As String = "Diese Spalte, ist für den Messkanal des Kanals "
    Public msgBoxSpalteMesswert As String = "Diese Spalte, ist für den Messwert des Kanals "
    Public msgBoxSpalteMesszeit As String = "Diese Spalte, ist für die Messzeit des Kanals "
    Public msgBoxSpalteDatum As String = "Diese Spalte, ist für das Messdatum des Kanals "
    Public msgBoxReserviert As String = " reserviert."
    Public msgBoxErstAnfangszelle As String = "Bitte wählen Sie zuerst die Anfangszelle aus."
    Public msgBoxGewaehlteBereich As String = "Der gewählte Bereich ist für Elemente von "
    Public msgBoxReserviert1 As String = "reserviert."
    Public msgBoxAbbrechen As String = "Aktuelle Messung abbrechen?"

    ''' <summary>
    ''' The other version texts are values that can follow this prefix, and their numbering jumps
    ''' from 13 to 20 for the fallback.
    ''' </summary>
    Public strExcelVersion1 As String = "Excel Version:  "
    Public strExcelVersion2 As String = "Nicht Installiert"
    Public strExcelVersion3 As String = "Excel 5"
    Public strExcelVersion4 As String = "Excel 7/95"
    Public strExcelVersion5 As String = "Excel 8/97"
    Public strExcelVersion6 As String = "Excel 2000"
    Public strExcelVersion7 As String = "Excel 2002"
    Public strExcelVersion8 As String = "Excel 2003"
    Public strExcelVersion9 As String = "Excel 2007"
    Public strExcelVersion10 As String = "Excel 2010"
    Public strExcelVersion11 As String = "Excel 2013"
    Public strExcelVersion12 As String = "Excel 2016"
    Public strExcelVersion13 As String = "Excel 2019"
    Public strExcelVersion20 As String = "Unbekannt"

    ''' <summary>
    ''' KANAL, ZEIT K, DATE K and MSNG K end so that a channel number can follow them, and the four
    ''' texts starting with a colon are short suffixes for the index, value, time and date columns.
    ''' </summary>
    Public strKanalK As String = "K"
    Public strKanal As String = "KANAL "
    Public strZeitK As String = "ZEIT K"
    Public strDateK As String = "DATE K"
    Public strMessungK As String = "MSNG K"
    Public strMessIndex As String = ": Mi"
    Public strMessWert As String = ": Mw"
    Public strMessZeit As String = ": Mz"
    Public strMessDatum As String = ": Md"

    Public strBeforeEndExcel As String = "Bevor Excel beendet werden kann, muessen alle Arbeitsmappen geschlossen werden."
    Public strEndExcel1 As String = "Die Arbeitsmappe "
    Public strEndExcel2 As String = " kann nur über den Button <Excel Beenden>"
    Public strEndExcel3 As String = "im GalnoRix Interface Programm geschlossen werden."

    Public strCollisionCheck_K1 As String = "K1 "
    Public strCollisionCheck_K2 As String = "K2 "
    Public strCollisionCheck_K3 As String = "K3 "
    Public strCollisionCheck_K4 As String = "K4 "
    Public strCollisionCheck_K5 As String = "K5 "
    Public strCollisionCheck_K6 As String = "K6 "

    ''' <summary>
    ''' The on and off markers come in two forms, bare and in parentheses, and each starts with a
    ''' space so it can be appended to a label.
    ''' </summary>
    Public strExcelIAEin As String = " Ein"
    Public strExcelIAAus As String = " Aus"
    Public strExcelIAEinKlammer As String = " (Ein)"
    Public strExcelIAAusKlammer As String = " (Aus)"
    Public strExcelIAKanal As String = "Kanal "
    Public strExcelIAnichtInit As String = " ist nicht initialisiert."

    ''' <summary>
    ''' These status labels are padded with trailing spaces of different lengths, and strExcelIALeer
    ''' consists only of twenty spaces.
    ''' </summary>
    Public strExcelIAProzessor As String = "Prozessor:  "
    Public strExcelIAMappe As String = "Mappe:   "
    Public strExcelIATabelle As String = "Tabelle:  "
    Public strExcelIAAnfangszeile As String = "Anfangszeile:  "
    Public strExcelIAKanalspalte As String = "Indexspalte:   "
    Public strExcelIAWertespalte As String = "Wertespalte:  "
    Public strExcelIAZeitspalte As String = "Zeitspalte:      "
    Public strExcelIADatumspalte As String = "Datumspalte:  "
    Public strExcelIAMessung As String = "Messung:   "
    Public strExcelIALeer As String = "                    "

End Module
