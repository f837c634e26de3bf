''' <summary>
''' Shared state of the program: the open evaluation, the language texts and the per-cycle flags
''' that the forms set and read. Arrays cover indexes 0 to 100, as azzera clears them.
''' </summary>
Public Module Globali
    Public generale() As String
    Public nomefera As String
    Public variabilelingua As String
    Public apertura, cicli, ncicli, formazioni, ciclochiuso, stosumetodi, comandaf, mostra7 As Integer
    Public cambiolingua, giasettato, selsposta, riapertura, ricarica, azionecorrente As Integer
    Public ncontrolli1, ncontrolli2, ncontrolli3, ncontrolli4, contarisposte, contrnuovaazione As Integer
    Public numero7, numero8, numero9, numero10, numero18 As Integer
    Public via, vengoda, dacaricare, comandapuls, diretto, particolare, spinta As Integer
    Public nicb1, nicb2, nicb3, nicb4, nicb5, nicb6, nicb14, nitb15 As Integer
    Public ciao, nomea, nomeim, nomeaz As String
    Public bytearray() As Byte
    Public attiva(100, 100) As Integer
    Public attiva1(100, 100, 100) As Integer
    Public sostanzep(100), contasostanzep(100), ergopo(100), contaergopo(100), dpi(100), contadpi(100) As Integer
    Public azea(100), contaazea(100), fisica(100), contafisica(100), azorg(100), contaazorg(100) As Integer
    Public ocrasi(100), sindexsi(100), halsi(100), rulasi(100), nioshattivo(100), lmattivo(100) As Integer
    Public verificaniosh(100), verificastrain(100), risultatoverifica(100), risultatoverifica1(100) As Integer
    Public motivoniosh(100), motivostrain(100) As String
    Public risultatoniosh, risultatoocrad, risultatoocras, risultatolm, risultatosit, risultatoru, risultatoha As String
End Module
