''' <summary>
''' The rules and branches that the jobs of the Cottages window rest on.
''' </summary>
Public Class BranchTests
    ''' <summary>
    ''' Previous on the first room and Next after Last must leave the position unchanged; the fresh
    ''' database holds five rooms, ending at 202.
    ''' </summary>
    <Fact>
    Public Sub NextOnTheLastRoomAndPreviousOnTheFirstStayPut()
        Using window As New CottagesWindow
            window.Click("btnPrevious")
            Assert.Equal("Record 1 of 5", window.Find("lblPosCount").Text)
            window.Click("btnLast")
            window.Click("btnNext")
            Assert.Equal("Record 5 of 5", window.Find("lblPosCount").Text)
            Assert.Equal("202", window.Find("cboRooms").Text)
        End Using
    End Sub

    ''' <summary>
    ''' The second click on btnAdd acts as Cancel and must drop row 301, restoring the button, the
    ''' navigation group and the five rows.
    ''' </summary>
    <Fact>
    Public Sub CancelAfterAddDropsTheNewRow()
        Using window As New CottagesWindow
            window.Click("btnAdd")
            window.Type("cboRooms", "301")
            window.Click("btnAdd")
            Assert.Equal("&Add", window.Find("btnAdd").Text)
            Assert.True(window.Find("grpNavigation").Enabled)
            Assert.Equal(5, window.Rooms().Rows.Count)
            Assert.Equal("Record 5 of 5", window.Find("lblPosCount").Text)
        End Using
    End Sub

    ''' <summary>
    ''' Cancel during Edit must restore bed code Q of room 102 in both the table row and the text
    ''' box, and re-enable the room list.
    ''' </summary>
    <Fact>
    Public Sub CancelAfterEditRevertsTheRow()
        Using window As New CottagesWindow
            window.Click("btnNext")
            window.Click("btnEdit")
            window.Type("txtBedCode", "KK")
            window.Click("btnAdd")
            Assert.Equal("Q", window.Rooms().Rows(1)("BedCode"))
            Assert.Equal("Q", window.Find("txtBedCode").Text)
            Assert.True(window.Find("cboRooms").Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Five deletes empty the table; a sixth must only show the message and leave the count at 0.
    ''' </summary>
    <Fact>
    Public Sub DeleteOnAnEmptyTableShowsTheMessageAndRemovesNothing()
        Using window As New CottagesWindow
            For room As Integer = 1 To 5
                window.Click("btnDelete")
            Next
            Assert.Equal("Record 0 of 0", window.Find("lblPosCount").Text)
            ' Without a queued answer the modal box would block Click and the test would hang.
            window.AnswerWith("OK")
            window.Click("btnDelete")
            Assert.Equal("There are no more records to delete.", window.Message)
            Assert.Equal("Record 0 of 0", window.Find("lblPosCount").Text)
        End Using
    End Sub

    ''' <summary>
    ''' Answering No on closing must leave the five original rooms in the database, despite the
    ''' delete.
    ''' </summary>
    <Fact>
    Public Sub ExitAnsweredNoWritesNothing()
        Using window As New CottagesWindow
            window.Click("btnDelete")
            window.AnswerWith("No")
            window.Form.Close()
            Assert.Equal("Do you wish to save your changes to the database table?", window.Message)
            Assert.Equal("101=K 102=Q 103=D 201=K 202=QQ", window.DatabaseRooms())
        End Using
    End Sub

    ''' <summary>
    ''' Room 101 already exists, so after Yes the write fails with a message naming Rooms.Room, and
    ''' the window, the six rows and the database all stay unchanged.
    ''' </summary>
    <Fact>
    Public Sub ExitAnsweredYesShowsTheRefusalAndKeepsTheWindowAndChanges()
        Using window As New CottagesWindow
            window.Click("btnAdd")
            window.Type("cboRooms", "101")
            window.Click("btnSave")
            ' Yes answers the save prompt, then OK closes the box that reports the failure.
            window.AnswerWith("Yes", "OK")
            window.Form.Close()
            Assert.Contains("Rooms.Room", window.Message)
            Assert.True(window.Form.Visible)
            Assert.Equal(6, window.Rooms().Rows.Count)
            Assert.Equal("101=K 102=Q 103=D 201=K 202=QQ", window.DatabaseRooms())
        End Using
    End Sub

    ''' <summary>
    ''' Browsing changes no data, so closing must ask nothing: the queued Yes is never taken and
    ''' Message stays Nothing.
    ''' </summary>
    <Fact>
    Public Sub ExitWithoutChangesAsksNothing()
        Using window As New CottagesWindow
            window.Click("btnNext")
            window.AnswerWith("Yes")
            window.Form.Close()
            Application.DoEvents()
            Assert.Null(window.Message)
            Assert.False(window.Form.Visible)
        End Using
    End Sub
End Class
