Option Explicit On

Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Single-form editor over the Rooms table. Edits stay in DsRooms5 until the form closes.
''' </summary>
Public Class frmCottages

    Dim bmRooms As BindingManagerBase
    ''' <summary>
    ''' Set by delete and save, read only when closing. It only decides whether to prompt.
    ''' </summary>
    Dim blnDirtyData As Boolean = False

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New frmCottages)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmCottages_Load(ByVal sender As System.Object, ByVal e _
    As System.EventArgs) Handles MyBase.Load
        daRooms.Fill(DsRooms5)
        ' The same data source and "Rooms" member as the designer bindings return the manager that
        ' drives the bound controls. Any other pair would track a separate position.
        bmRooms = Me.BindingContext.Item(DsRooms5, "Rooms")
        AddHandler bmRooms.PositionChanged, AddressOf _
        PosChanged
        ' The Room list shows the saved rooms in bmRooms's order (a "Rooms." DisplayMember lists
        ' none), kept at its position both ways by PosChanged and cboRooms_SelectedIndexChanged.
        cboRooms.DataSource = DsRooms5.Tables("Rooms")
        cboRooms.DisplayMember = "Room"
        AddHandler cboRooms.SelectedIndexChanged, AddressOf cboRooms_SelectedIndexChanged
        ' Called by hand once, because the initial position is not a change and raises no
        ' PositionChanged.
        PosChanged(sender, e)
        LockControls()
        btnSave.Enabled = False
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnFirst.Click
        bmRooms.Position = 0
        'PosChanged already handles the event _
        'from the binding manager
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnLast.Click
        bmRooms.Position = (bmRooms.Count - 1)
        'PosChanged already handles the event _
        'from the binding manager
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As _
    System.EventArgs) Handles btnNext.Click
        With bmRooms
            If .Position < LastPosition() Then .Position += 1
        End With
    End Sub

    ''' <summary>
    ''' Returns -1 when the table is empty.
    ''' </summary>
    Function LastPosition() As Integer
        Return (bmRooms.Count - 1)
    End Function

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e _
    As System.EventArgs) Handles btnPrevious.Click
        With bmRooms
            If .Position > 0 Then .Position -= 1
        End With
    End Sub
    Private Sub PosChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs)
        ' Position is zero-based. Position 0 of 5 rows shows "Record 1 of 5". An empty table shows
        ' "Record 0 of 0".
        lblPosCount.Text = "Record " & CStr((bmRooms.Position + 1)) _
        & " of " & CStr(bmRooms.Count)
        ' The row that Add has not saved yet is not in the Room list.
        If bmRooms.Position < cboRooms.Items.Count Then cboRooms.SelectedIndex = bmRooms.Position
    End Sub

    Private Sub cboRooms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As _
    System.EventArgs)
        ' While Add holds an unsaved row, or the list still shows a deleted one, the counts differ
        ' and the list moves nothing.
        If cboRooms.Items.Count = bmRooms.Count Then bmRooms.Position = cboRooms.SelectedIndex
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As _
    System.EventArgs) Handles btnDelete.Click
        ' Count is used as a Boolean. Zero rows reach the message instead of RemoveAt.
        If Me.bmRooms.Count Then
            Me.bmRooms.RemoveAt(Me.bmRooms.Position)
            ' The label is refreshed directly because the position index can stay the same while
            ' the count drops.
            Me.PosChanged(sender, e)
            blnDirtyData = True
        Else
            MessageBox.Show("There are no more records to delete.", _
            "Empty Dataset")
        End If
    End Sub

    ''' <summary>
    ''' The button's caption is the only record of add or edit mode, so "&amp;Add" must match the
    ''' text set here, in btnSave_Click and in the designer exactly, or every click is treated as a
    ''' cancel.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As _
    System.EventArgs) Handles btnAdd.Click
        'Verify that the Add button was pressed; if not, _
        'cancel the record addition
        If btnAdd.Text = "&Add" Then
            'Enable the Save button (adding a record is the first _
            'stage of updating the database)
            btnSave.Enabled = True

            'Disable the Navigation group
            With Me.grpNavigation
                .Enabled = False
            End With

            'Enable the record controls
            UnlockControls()

            'Disable the Edit and Delete buttons
            Me.btnEdit.Enabled = False
            Me.btnDelete.Enabled = False

            ' Pending changes on the current row are committed first so AddNew does not discard
            ' them. Navigation stays disabled so the user cannot leave the new row before Save or
            ' Cancel.
            With Me.bmRooms
                'Commit any edits made to the current record
                .EndCurrentEdit()
                'Add a new record to the dataset
                .AddNew()
            End With

            'Change the Add button to &Cancel in case the _
            'user changes their mind and wants to cancel the addition
            Me.btnAdd.Text = "&Cancel"

            'Move focus to the first record control
            Me.cboRooms.Focus()

        Else 'Handle cancellation of record addition
            ' This path also cancels an edit started by btnEdit, reverting that row's pending
            ' changes. After an add, it drops the row that AddNew created.
            With Me.bmRooms
                'Cancel current edits
                .CancelCurrentEdit()
            End With
            ' The position can drop with the dropped row without raising PositionChanged.
            Me.PosChanged(sender, e)
            'Change the text of the Add button to &Add
            Me.btnAdd.Text = "&Add"

            'Disable the record controls
            LockControls()

            'Enable the Room combo box again
            Me.cboRooms.Enabled = True

            'Enable the Navigation group
            With Me.grpNavigation
                .Enabled = True
            End With

            'Enable the Edit and Delete buttons
            Me.btnEdit.Enabled = True
            Me.btnDelete.Enabled = True

            'Disable the Save button
            Me.btnSave.Enabled = False
        End If
    End Sub

    'Subprocedure to disable the record controls
    Private Sub LockControls()
        Me.txtBedCode.ReadOnly = True
        'Disable controls bound to Jacuzzi, Private Access, and _
        'Fireplace fields
        Me.chkJacuzzi.Enabled = False
        Me.chkPrivateAccess.Enabled = False
        Me.chkFirePlace.Enabled = False
    End Sub
    'Subprocedure to enable the record controls
    Private Sub UnlockControls()
        Me.txtBedCode.ReadOnly = False
        'Enable controls bound to Jacuzzi, Private Access, and _
        'Fireplace fields
        Me.chkJacuzzi.Enabled = True
        Me.chkPrivateAccess.Enabled = True
        Me.chkFirePlace.Enabled = True
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As _
    System.EventArgs) Handles btnEdit.Click
        ' The current row begins its edit here, so that Cancel reverts what the fields write to it.
        If Me.bmRooms.Count Then CType(Me.bmRooms.Current, DataRowView).BeginEdit()

        'Enable record controls just like for the btnAdd record
        UnlockControls()

        'Disable the Room combo box so that the key field cannot _
        'be edited.
        Me.cboRooms.Enabled = False
        'Disable the Navigation group
        Me.grpNavigation.Enabled = False

        'Change the Add button to &Cancel, in case the user changes _
        'his or her mind and wishes to cancel the edit
        Me.btnAdd.Text = "&Cancel"

        'Disable the Delete button
        Me.btnDelete.Enabled = False

        'Enable the Save button to allow saving the edits
        Me.btnSave.Enabled = True

        'Disable the Edit button (to prevent duplicating edit mode)
        Me.btnEdit.Enabled = False

    End Sub

    ''' <summary>
    ''' This commits to the DataSet only. The database is written only by the Update in
    ''' frmCottages_Closing.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As _
    System.EventArgs) Handles btnSave.Click
        'Commit the edits to the DataSet
        Me.bmRooms.EndCurrentEdit()

        'Remember that records have been changed
        blnDirtyData = True

        'Disable the record controls
        LockControls()

        'Enable the Room combo box again
        Me.cboRooms.Enabled = True

        'Enable the Navigation group
        Me.grpNavigation.Enabled = True

        'Disable the Save button
        Me.btnSave.Enabled = False

        'Change the text of the Add button from &Cancel to _
        '&Add (complete edit of existing record)
        Me.btnAdd.Text = "&Add"

        'Enable the Edit and Delete buttons
        Me.btnEdit.Enabled = True
        Me.btnDelete.Enabled = True
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As _
    System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub

    'Handler for the Form.Closing event to prompt for the user _
    'saving current changes to the database
    Private Sub frmCottages_Closing(ByVal sender As Object, _
    ByVal e As CancelEventArgs) Handles MyBase.Closing
        'Verify that there is not current unsaved data before _
        'continuing
        If Me.blnDirtyData Then
            Dim dlgResponse As DialogResult = MessageBox.Show( _
            "Do you wish to save your changes to the database " & _
            "table?", "Save Changes", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question)
            If dlgResponse = DialogResult.Yes Then
                'Invoke the DataAdapter to commit changes to the _
                'database; if it refuses them, say why and stay open
                Try
                    daRooms.Update(DsRooms5)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Save Changes")
                    e.Cancel = True
                End Try
            End If
        End If
    End Sub
End Class
