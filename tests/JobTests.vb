<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test a job of the Cottages window, each through the real form.
''' </summary>
Public Class JobTests
    ''' <summary>
    ''' A fresh window must show the first room, 101 with bed code K, and start locked: bed code
    ''' read-only, check boxes disabled and Save off.
    ''' </summary>
    <Fact>
    Public Sub OpenShowsTheFirstRoomOfTheDatabaseLocked()
        Using window As New CottagesWindow
            Assert.Equal("101", window.Find("cboRooms").Text)
            Assert.Equal("K", window.Find("txtBedCode").Text)
            ' The check boxes are compared in the order Jacuzzi, PrivateAccess, FirePlace.
            Assert.Equal({True, False, True}, {"chkJacuzzi", "chkPrivateAccess", "chkFirePlace"}.Select(
                         Function(name) CType(window.Find(name), CheckBox).Checked))
            Assert.Equal("Record 1 of 5", window.Find("lblPosCount").Text)
            Assert.True(CType(window.Find("txtBedCode"), TextBox).ReadOnly)
            Assert.False(window.Find("chkJacuzzi").Enabled)
            Assert.False(window.Find("btnSave").Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Each navigation button must move the bound fields, the room list and the label together.
    ''' </summary>
    <Fact>
    Public Sub BrowseMovesTheFieldsListAndLabel()
        Using window As New CottagesWindow
            window.Click("btnNext")
            Assert.Equal("Record 2 of 5", window.Find("lblPosCount").Text)
            Assert.Equal("102", window.Find("cboRooms").Text)
            Assert.Equal("Q", window.Find("txtBedCode").Text)
            window.Click("btnLast")
            Assert.Equal("Record 5 of 5", window.Find("lblPosCount").Text)
            Assert.Equal("202", window.Find("cboRooms").Text)
            window.Click("btnPrevious")
            Assert.Equal("201", window.Find("cboRooms").Text)
            window.Click("btnFirst")
            Assert.Equal("Record 1 of 5", window.Find("lblPosCount").Text)
            Assert.Equal("K", window.Find("txtBedCode").Text)
        End Using
    End Sub

    ''' <summary>
    ''' The list holds the rooms in database order; picking index 2, room 103, must move the
    ''' position to 3 and show bed code D.
    ''' </summary>
    <Fact>
    Public Sub PickFromTheListMovesToThatRoom()
        Using window As New CottagesWindow
            Dim cboRooms As ComboBox = CType(window.Find("cboRooms"), ComboBox)
            Assert.Equal({"101", "102", "103", "201", "202"}, cboRooms.Items.Cast(Of Object).Select(
                         Function(item) cboRooms.GetItemText(item)))
            cboRooms.SelectedIndex = 2
            Assert.Equal("Record 3 of 5", window.Find("lblPosCount").Text)
            Assert.Equal("D", window.Find("txtBedCode").Text)
        End Using
    End Sub

    ''' <summary>
    ''' During Add, btnAdd becomes Cancel, and navigation, Edit and Delete are disabled.
    ''' </summary>
    <Fact>
    Public Sub AddKeepsTheNewRoom()
        Using window As New CottagesWindow
            window.Click("btnAdd")
            Assert.Equal("&Cancel", window.Find("btnAdd").Text)
            Assert.False(window.Find("grpNavigation").Enabled)
            Assert.False(window.Find("btnEdit").Enabled Or window.Find("btnDelete").Enabled)
            window.Type("cboRooms", "301")
            window.Type("txtBedCode", "T")
            ' Focusing the check box first lets txtBedCode validate, writing T into the new row.
            window.Find("chkFirePlace").Focus()
            CType(window.Find("chkFirePlace"), CheckBox).Checked = True
            window.Click("btnSave")
            Assert.Equal("Record 6 of 6", window.Find("lblPosCount").Text)
            Dim room As DataRow = window.Rooms().Rows(5)
            ' The new row is the sixth; Jacuzzi and Private Access stay False from the default
            ' values dsRooms gives its Boolean columns.
            Assert.Equal({"301", "T", False, False, True}, room.ItemArray)
        End Using
    End Sub

    ''' <summary>
    ''' Edit unlocks the bed code but disables the room list, and Save locks the field again.
    ''' </summary>
    <Fact>
    Public Sub EditKeepsTheChangeButNotTheRoomList()
        Using window As New CottagesWindow
            window.Click("btnNext")
            window.Click("btnEdit")
            Assert.False(window.Find("cboRooms").Enabled)
            Assert.False(CType(window.Find("txtBedCode"), TextBox).ReadOnly)
            window.Type("txtBedCode", "KK")
            window.Click("btnSave")
            Assert.Equal("KK", window.Rooms().Rows(1)("BedCode"))
            Assert.True(CType(window.Find("txtBedCode"), TextBox).ReadOnly)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCurrentRoom()
        Using window As New CottagesWindow
            window.Click("btnDelete")
            Assert.Equal("Record 1 of 4", window.Find("lblPosCount").Text)
            Assert.Equal("102", window.Find("cboRooms").Text)
            ' Select() with no filter leaves out the deleted row, which Rows.Count would still
            ' include.
            Assert.Equal(4, window.Rooms().Select().Length)
        End Using
    End Sub

    ''' <summary>
    ''' Yes on the exit prompt must write all three kinds of change: 101 deleted, 102 changed to QK,
    ''' and 301 added with no bed code.
    ''' </summary>
    <Fact>
    Public Sub ExitAnsweredYesWritesAdditionsChangesAndDeletions()
        Using window As New CottagesWindow
            window.Click("btnDelete")
            window.Click("btnEdit")
            window.Type("txtBedCode", "QK")
            window.Click("btnSave")
            window.Click("btnAdd")
            window.Type("cboRooms", "301")
            window.Click("btnSave")
            window.AnswerWith("Yes")
            ' Exit here goes through the first item of the form's first menu rather than
            ' Form.Close.
            CType(window.Form.Menu.MenuItems(0).MenuItems(0), MenuItem).PerformClick()
            Assert.Equal("Do you wish to save your changes to the database table?", window.Message)
            ' DatabaseRooms reads through a new connection, so these values come from the
            ' database, not the data set.
            Assert.Equal("102=QK 103=D 201=K 202=QQ 301=", window.DatabaseRooms())
        End Using
    End Sub
End Class
