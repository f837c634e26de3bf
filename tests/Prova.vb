<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: every test body runs on one STA thread, as the program runs on one UI thread;
''' modal windows (message boxes, file dialogs, Form8, Form13) are answered from a timer on it.
''' </summary>
Public Module Prova
    Private ReadOnly lavori As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private filo As Thread
    Private risposte As New List(Of Func(Of Form, Boolean))
    Private WithEvents orologio As System.Windows.Forms.Timer

    ''' <summary>Runs body on the UI thread and rethrows what it throws.</summary>
    Public Sub Esegui(ByVal body As Action)
        SyncLock lavori
            If filo Is Nothing Then
                filo = New Thread(Sub()
                                      orologio = New System.Windows.Forms.Timer With {.Interval = 100}
                                      For Each lavoro In lavori.GetConsumingEnumerable()
                                          lavoro()
                                      Next
                                  End Sub)
                filo.SetApartmentState(ApartmentState.STA)
                filo.IsBackground = True
                filo.Start()
            End If
        End SyncLock
        Dim errore As Exception = Nothing
        Dim fatto As New ManualResetEventSlim()
        lavori.Add(Sub()
                       Try
                           body()
                       Catch ex As Exception
                           errore = ex
                       Finally
                           risposte.Clear()
                           orologio.Stop()
                           fatto.Set()
                       End Try
                   End Sub)
        If Not fatto.Wait(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("a window waits for an answer")
        If errore IsNot Nothing Then Throw New Exception(errore.Message, errore)
    End Sub

    ''' <summary>Answers the next open window for which risposta returns True (call from Esegui).</summary>
    Public Sub Rispondi(ByVal risposta As Func(Of Form, Boolean))
        risposte.Add(risposta)
        orologio.Start()
    End Sub

    Private Sub orologio_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles orologio.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If risposte.Count > 0 AndAlso f.Visible AndAlso risposte(0)(f) Then risposte.RemoveAt(0)
        Next
    End Sub

    ''' <summary>Closes a message box, returning its text.</summary>
    Public Function ChiudiMessaggio(ByVal testi As List(Of String)) As Func(Of Form, Boolean)
        Return Function(f)
                   If f.GetType().Name <> "MessageBoxForm" Then Return False
                   testi.Add(f.Text)
                   f.Close()
                   Return True
               End Function
    End Function

    ''' <summary>Types percorso into an open or save file dialog and confirms it.</summary>
    Public Function ScegliFile(ByVal percorso As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If f.GetType().Name <> "DialogForm" Then Return False
                   f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = percorso
                   f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>The program's default form instances (My.Forms).</summary>
    Friend ReadOnly Property Forme As Global.WindowsApplication1.My.MyProject.MyForms
        Get
            Return Global.WindowsApplication1.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Installs the shipped language files where the program reads them, and the help icons, with
    ''' "it" chosen unless scelta is False, loads generale, clears the session (azzera) and returns a
    ''' fresh evaluation copied from db1.mdb as nomefera.
    ''' </summary>
    Public Function Prepara(Optional ByVal scelta As Boolean = True) As String
        Dim qui = IO.Path.GetDirectoryName(GetType(MDIParent1).Assembly.Location)
        Dim lingua = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "/Lingua"
        My.Computer.FileSystem.CopyDirectory(qui & "/Lingua", lingua, True)
        ' The help icons load images\ from Application.StartupPath, here the test host's folder;
        ' once copied, they stay (an open sheet holds them).
        If Not IO.Directory.Exists(Application.StartupPath & "/images") Then My.Computer.FileSystem.CopyDirectory(qui & "/images", Application.StartupPath & "/images")
        IO.File.Delete(lingua & "/setuplingue.txt")
        If scelta Then IO.File.WriteAllText(lingua & "/setuplingue.txt", "it")
        variabilelingua = "it"
        generale = ("" & vbLf & IO.File.ReadAllText(lingua & "/it/it-gen.txt")).Split(CChar(vbLf))
        Forme.MDIParent1.azzera()
        nomefera = IO.Path.GetTempFileName()
        IO.File.Copy(qui & "/db1.mdb", nomefera, True)
        Return nomefera
    End Function

    ''' <summary>A command on the evaluation nomefera with its "?" values, on an open connection.</summary>
    Public Function Comando(ByVal sql As String, ByVal ParamArray valori() As Object) As OleDbCommand
        Dim cn As New OleDbConnection("Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & nomefera)
        cn.Open()
        Comando = New OleDbCommand(sql, cn)
        For Each v In valori
            Comando.Parameters.AddWithValue("?", v)
        Next
    End Function

    ''' <summary>Starts the program and opens file from Form8 ("Apri valutazione esistente").</summary>
    Public Sub Avvia(ByVal file As String)
        Rispondi(Function(f)
                     If Not TypeOf f Is Form8 Then Return False
                     f.BeginInvoke(Sub() CType(f, Form8).Button2.PerformClick())
                     Return True
                 End Function)
        Rispondi(ScegliFile(file))
        Forme.MDIParent1.Show()
        Assert.Equal(file, nomefera)
    End Sub

    ''' <summary>The installed language file nome of "it".</summary>
    Public Function FileLingua(ByVal nome As String) As String
        Return My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "/Lingua/it/" & nome
    End Function

    ''' <summary>
    ''' Opens the main window (Form8 closed), goes on from Form1 to Form5 with Avanti and adds one
    ''' action per name there.
    ''' </summary>
    Public Sub Aggiungi(ByVal ParamArray nomi() As String)
        Rispondi(Function(f)
                     If f.Name <> "Form8" Then Return False
                     f.Close()
                     Return True
                 End Function)
        Forme.MDIParent1.Show()
        Forme.Form1.Button2.PerformClick()
        For Each nome In nomi
            Dim campi = Forme.Form5.FlowLayoutPanel2.Controls
            campi(0).Text = nome
            campi(campi.Count - 1).Text = "Rossi"
            Forme.Form5.Button1.PerformClick()
        Next
    End Sub

    ''' <summary>Opens Form6 on action 1 as Form5 (sheet 6) and Form9 (methods 14 or 18) do.</summary>
    Public Function Apri(ByVal scheda As Integer, ByVal metodi As Integer) As Form6
        Forme.Form6 = Nothing
        ciclochiuso = 0
        formazioni = scheda
        stosumetodi = metodi
        Forme.Form6.MdiParent = Forme.MDIParent1
        Forme.Form6.Show()
        Return Forme.Form6
    End Function

    ''' <summary>
    ''' Disposes the program's forms, so that the next test opens new ones, and leaves the
    ''' methods mode.
    ''' </summary>
    Public Sub Chiudi()
        Forme.Form11 = Nothing
        Forme.Form9 = Nothing
        Forme.Form6 = Nothing
        Forme.Form5 = Nothing
        Forme.Form1 = Nothing
        Forme.MDIParent1 = Nothing
        Forme.Form8 = Nothing
        stosumetodi = 0
    End Sub
End Module
