Partial Class frmCottages
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkJacuzzi As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrivateAccess As System.Windows.Forms.CheckBox
    Friend WithEvents chkFirePlace As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtBedCode As System.Windows.Forms.TextBox
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents grpNavigation As System.Windows.Forms.GroupBox
    Friend WithEvents grpModify As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblPosCount As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents conCottages As System.Data.SqlClient.SqlConnection
    Friend WithEvents daRooms As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents DsRooms4 As MIS4362_Chapter_5_Cottages_with_List.dsRooms
    Friend WithEvents DsRooms5 As MIS4362_Chapter_5_Cottages_with_List.dsRooms
    Friend WithEvents cboRooms As System.Windows.Forms.ComboBox

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkJacuzzi = New System.Windows.Forms.CheckBox
        Me.DsRooms5 = New MIS4362_Chapter_5_Cottages_with_List.dsRooms
        Me.chkPrivateAccess = New System.Windows.Forms.CheckBox
        Me.chkFirePlace = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtBedCode = New System.Windows.Forms.TextBox
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.grpNavigation = New System.Windows.Forms.GroupBox
        Me.btnAdd = New System.Windows.Forms.Button
        Me.grpModify = New System.Windows.Forms.GroupBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.lblPosCount = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuFileExit = New System.Windows.Forms.MenuItem
        Me.conCottages = New System.Data.SqlClient.SqlConnection
        Me.daRooms = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand
        Me.cboRooms = New System.Windows.Forms.ComboBox
        CType(Me.DsRooms5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpNavigation.SuspendLayout()
        Me.grpModify.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&Room:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "&Bed code:"
        '
        'chkJacuzzi
        '
        Me.chkJacuzzi.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.DsRooms5, "Rooms.Jacuzzi"))
        Me.chkJacuzzi.Location = New System.Drawing.Point(16, 16)
        Me.chkJacuzzi.Name = "chkJacuzzi"
        Me.chkJacuzzi.Size = New System.Drawing.Size(64, 24)
        Me.chkJacuzzi.TabIndex = 2
        Me.chkJacuzzi.Text = "&Jacuzzi"
        '
        'DsRooms5
        '
        Me.DsRooms5.DataSetName = "dsRooms"
        Me.DsRooms5.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'chkPrivateAccess
        '
        Me.chkPrivateAccess.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.DsRooms5, "Rooms.Private Access"))
        Me.chkPrivateAccess.Location = New System.Drawing.Point(16, 48)
        Me.chkPrivateAccess.Name = "chkPrivateAccess"
        Me.chkPrivateAccess.TabIndex = 4
        Me.chkPrivateAccess.Text = "Pri&vate access "
        '
        'chkFirePlace
        '
        Me.chkFirePlace.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.DsRooms5, "Rooms.Fireplace"))
        Me.chkFirePlace.Location = New System.Drawing.Point(16, 80)
        Me.chkFirePlace.Name = "chkFirePlace"
        Me.chkFirePlace.TabIndex = 5
        Me.chkFirePlace.Text = "F&ireplace"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkPrivateAccess)
        Me.GroupBox1.Controls.Add(Me.chkFirePlace)
        Me.GroupBox1.Controls.Add(Me.chkJacuzzi)
        Me.GroupBox1.Location = New System.Drawing.Point(216, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(144, 112)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Amenities"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(128, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 23)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Cottages"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBedCode
        '
        Me.txtBedCode.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DsRooms5, "Rooms.BedCode"))
        Me.txtBedCode.Location = New System.Drawing.Point(96, 96)
        Me.txtBedCode.Name = "txtBedCode"
        Me.txtBedCode.Size = New System.Drawing.Size(32, 20)
        Me.txtBedCode.TabIndex = 9
        Me.txtBedCode.Text = ""
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(16, 24)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(64, 23)
        Me.btnFirst.TabIndex = 10
        Me.btnFirst.Text = "Firs&t"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(96, 24)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(64, 23)
        Me.btnNext.TabIndex = 11
        Me.btnNext.Text = "&Next"
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(176, 24)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(64, 23)
        Me.btnPrevious.TabIndex = 12
        Me.btnPrevious.Text = "Pre&vious"
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(256, 24)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(64, 23)
        Me.btnLast.TabIndex = 13
        Me.btnLast.Text = "&Last"
        '
        'grpNavigation
        '
        Me.grpNavigation.Controls.Add(Me.btnNext)
        Me.grpNavigation.Controls.Add(Me.btnPrevious)
        Me.grpNavigation.Controls.Add(Me.btnLast)
        Me.grpNavigation.Controls.Add(Me.btnFirst)
        Me.grpNavigation.Location = New System.Drawing.Point(24, 224)
        Me.grpNavigation.Name = "grpNavigation"
        Me.grpNavigation.Size = New System.Drawing.Size(336, 64)
        Me.grpNavigation.TabIndex = 14
        Me.grpNavigation.TabStop = False
        Me.grpNavigation.Text = "Navigation"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(8, 24)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(72, 23)
        Me.btnAdd.TabIndex = 15
        Me.btnAdd.Text = "&Add"
        '
        'grpModify
        '
        Me.grpModify.Controls.Add(Me.btnSave)
        Me.grpModify.Controls.Add(Me.btnEdit)
        Me.grpModify.Controls.Add(Me.btnDelete)
        Me.grpModify.Controls.Add(Me.btnAdd)
        Me.grpModify.Location = New System.Drawing.Point(24, 120)
        Me.grpModify.Name = "grpModify"
        Me.grpModify.Size = New System.Drawing.Size(176, 96)
        Me.grpModify.TabIndex = 16
        Me.grpModify.TabStop = False
        Me.grpModify.Text = "Modify records"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(88, 56)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 18
        Me.btnSave.Text = "&Save"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(88, 24)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.TabIndex = 17
        Me.btnEdit.Text = "&Edit"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(8, 56)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.TabIndex = 16
        Me.btnDelete.Text = "&Delete"
        '
        'lblPosCount
        '
        Me.lblPosCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPosCount.Location = New System.Drawing.Point(216, 184)
        Me.lblPosCount.Name = "lblPosCount"
        Me.lblPosCount.Size = New System.Drawing.Size(136, 32)
        Me.lblPosCount.TabIndex = 17
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 0
        Me.mnuFileExit.Text = "E&xit"
        '
        'conCottages
        '
        Me.conCottages.ConnectionString = CType(configurationAppSettings.GetValue("conCottages.ConnectionString", GetType(System.String)), String)
        '
        'daRooms
        '
        Me.daRooms.DeleteCommand = Me.SqlDeleteCommand1
        Me.daRooms.InsertCommand = Me.SqlInsertCommand1
        Me.daRooms.SelectCommand = Me.SqlSelectCommand1
        Me.daRooms.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Rooms", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("Room", "Room"), New System.Data.Common.DataColumnMapping("BedCode", "BedCode"), New System.Data.Common.DataColumnMapping("Jacuzzi", "Jacuzzi"), New System.Data.Common.DataColumnMapping("Private Access", "Private Access"), New System.Data.Common.DataColumnMapping("Fireplace", "Fireplace")})})
        Me.daRooms.UpdateCommand = Me.SqlUpdateCommand1
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = "DELETE FROM Rooms WHERE (Room = @Original_Room) AND (BedCode = @Original_BedCode " & _
            "OR @Original_BedCode IS NULL AND BedCode IS NULL) AND (Fireplace = @Original_Fir" & _
            "eplace) AND (Jacuzzi = @Original_Jacuzzi) AND ([Private Access] = @Original_Pri" & _
            "vate_Access)"
        Me.SqlDeleteCommand1.Connection = Me.conCottages
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Room", System.Data.SqlDbType.NVarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Room", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_BedCode", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BedCode", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Fireplace", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Fireplace", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Jacuzzi", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Jacuzzi", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Private_Access", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Private Access", System.Data.DataRowVersion.Original, Nothing))
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "INSERT INTO Rooms(Room, BedCode, Jacuzzi, [Private Access], Fireplace) VALUES (@R" & _
            "oom, @BedCode, @Jacuzzi, @Param1, @Fireplace); SELECT Room, BedCode, Jacuzzi, [P" & _
            "rivate Access], Fireplace FROM Rooms WHERE (Room = @Room)"
        Me.SqlInsertCommand1.Connection = Me.conCottages
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Room", System.Data.SqlDbType.NVarChar, 10, "Room"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@BedCode", System.Data.SqlDbType.NVarChar, 50, "BedCode"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Jacuzzi", System.Data.SqlDbType.Bit, 1, "Jacuzzi"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Param1", System.Data.SqlDbType.Bit, 1, "Private Access"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Fireplace", System.Data.SqlDbType.Bit, 1, "Fireplace"))
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT Room, BedCode, Jacuzzi, [Private Access], Fireplace FROM Rooms"
        Me.SqlSelectCommand1.Connection = Me.conCottages
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = "UPDATE Rooms SET Room = @Room, BedCode = @BedCode, Jacuzzi = @Jacuzzi, [Private Ac" & _
            "cess] = @Param2, Fireplace = @Fireplace WHERE (Room = @Original_Room) AND (BedCo" & _
            "de = @Original_BedCode OR @Original_BedCode IS NULL AND BedCode IS NULL) AND (Fi" & _
            "replace = @Original_Fireplace) AND (Jacuzzi = @Original_Jacuzzi) AND ([Private A" & _
            "ccess] = @Original_Private_Access); SELECT Room, BedCode, Jacuzzi, [Private Acce" & _
            "ss], Fireplace FROM Rooms WHERE (Room = @Room)"
        Me.SqlUpdateCommand1.Connection = Me.conCottages
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Room", System.Data.SqlDbType.NVarChar, 10, "Room"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@BedCode", System.Data.SqlDbType.NVarChar, 50, "BedCode"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Jacuzzi", System.Data.SqlDbType.Bit, 1, "Jacuzzi"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Param2", System.Data.SqlDbType.Bit, 1, "Private Access"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Fireplace", System.Data.SqlDbType.Bit, 1, "Fireplace"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Room", System.Data.SqlDbType.NVarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Room", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_BedCode", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BedCode", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Fireplace", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Fireplace", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Jacuzzi", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Jacuzzi", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Private_Access", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Private Access", System.Data.DataRowVersion.Original, Nothing))
        '
        'cboRooms
        '
        Me.cboRooms.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DsRooms5, "Rooms.Room"))
        Me.cboRooms.DataSource = Me.DsRooms5
        Me.cboRooms.DisplayMember = "Rooms.Room"
        Me.cboRooms.Location = New System.Drawing.Point(96, 64)
        Me.cboRooms.Name = "cboRooms"
        Me.cboRooms.Size = New System.Drawing.Size(104, 21)
        Me.cboRooms.TabIndex = 18
        Me.cboRooms.ValueMember = "Rooms.Room"
        '
        'frmCottages
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(376, 298)
        Me.Controls.Add(Me.cboRooms)
        Me.Controls.Add(Me.lblPosCount)
        Me.Controls.Add(Me.grpModify)
        Me.Controls.Add(Me.grpNavigation)
        Me.Controls.Add(Me.txtBedCode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmCottages"
        Me.Text = "Cottages"
        CType(Me.DsRooms5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpNavigation.ResumeLayout(False)
        Me.grpModify.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
