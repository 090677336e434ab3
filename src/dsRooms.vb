''' <summary>
''' Typed DataSet of the Cottages database: the Rooms table that daRooms fills and updates and
''' that the controls of frmCottages bind to.
''' </summary>
Public Class dsRooms
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        With Me.Tables.Add("Rooms").Columns
            .Add("Room", GetType(String)).MaxLength = 10
            .Add("BedCode", GetType(String)).MaxLength = 50
            ' A new row from AddNew must show unchecked, not DBNull, in the bound check boxes.
            .Add("Jacuzzi", GetType(Boolean)).DefaultValue = False
            .Add("Private Access", GetType(Boolean)).DefaultValue = False
            .Add("Fireplace", GetType(Boolean)).DefaultValue = False
        End With
    End Sub
End Class
