''' <summary>
''' The Cottages window as Main opens it, over a fresh database served by the SQL Server stand-in,
''' with a user's clicks, typing and answers to message boxes.
''' </summary>
Public Class CottagesWindow
    Implements IDisposable

    Public ReadOnly Form As frmCottages
    ''' <summary>The text of the last message box answered.</summary>
    Public Message As String
    Private ReadOnly standIn As Process
    Private ReadOnly databaseFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".db")
    Private WithEvents answering As New Timer With {.Interval = 50}
    Private answers As Queue(Of String)

    Public Sub New()
        Dim configuration As String = New IO.DirectoryInfo(AppContext.BaseDirectory).Parent.Name
        standIn = Process.Start(New ProcessStartInfo("dotnet", String.Format("""{0}"" 1433 ""{1}""",
            IO.Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "stubs", "SqlServerStandIn", "bin",
                            configuration, "net10.0", "SqlServerStandIn.dll"), databaseFile)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        standIn.StandardOutput.ReadLine() ' it listens once it has said so
        Try
            Form = New frmCottages
            Form.Show()
            Application.DoEvents()
        Catch
            Dispose()
            Throw
        End Try
    End Sub

    Public Function Find(name As String) As Control
        Return Form.Controls.Find(name, True)(0)
    End Function

    ''' <summary>Focus moves to the button, which validates the field left, and the button is pressed.</summary>
    Public Sub Click(name As String)
        Find(name).Focus()
        CType(Find(name), Button).PerformClick()
        Application.DoEvents()
    End Sub

    Public Sub Type(name As String, text As String)
        Find(name).Focus()
        Find(name).Text = text
    End Sub

    ''' <summary>The next message boxes are answered with the buttons of these texts, in turn.</summary>
    Public Sub AnswerWith(ParamArray buttonTexts As String())
        answers = New Queue(Of String)(buttonTexts)
        answering.Start()
    End Sub

    Private Sub answering_Tick(sender As Object, e As EventArgs) Handles answering.Tick
        For Each box As Form In Application.OpenForms
            If box IsNot Form Then
                Dim answer As String = answers.Dequeue()
                If answers.Count = 0 Then answering.Stop()
                Message = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or
                                                      Reflection.BindingFlags.Instance).GetValue(box))
                box.Controls.OfType(Of Button)().First(Function(button) button.Text = answer).PerformClick()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>The Rooms table of the window's data set.</summary>
    Public Function Rooms() As DataTable
        Return CType(Find("txtBedCode").DataBindings(0).DataSource, DataSet).Tables("Rooms")
    End Function

    ''' <summary>The rooms and bed codes in the database, read through a new connection.</summary>
    Public Function DatabaseRooms() As String
        Dim table As New DataTable
        Using adapter As New SqlClient.SqlDataAdapter("SELECT Room, BedCode FROM Rooms ORDER BY Room",
                Configuration.ConfigurationManager.AppSettings("conCottages.ConnectionString"))
            adapter.Fill(table)
        End Using
        Return String.Join(" ", table.Rows.Cast(Of DataRow).Select(Function(row) row(0) & "=" & row(1)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        answering.Dispose()
        If Form IsNot Nothing Then Form.Dispose()
        standIn.Kill()
        standIn.WaitForExit()
        SqlClient.SqlConnection.ClearAllPools()
        IO.File.Delete(databaseFile)
    End Sub
End Class
