' The window controls that the screens' designers place. The Z... properties are plain properties:
' swfrmStandardSave reads ZColumnName and ZIsKey to bind the controls to their table.
Imports melralin.solutions.globals
Imports melralin.solutions.swdbhelper

Namespace Global.melralin.solutions.swWindowControls

    Public Class swButtonGeneric
        Inherits Button
        Public Property ZControlId As Integer
    End Class

    Public Class swLabel
        Inherits Label
        Public Property ZControlId As Integer
    End Class

    Public Class swTextBox
        Inherits TextBox

        Public Enum RegularExpressionModes
            None
        End Enum

        Public Enum ValidationModes
            None
            PhoneNumber
        End Enum

        Public Property EnableSpellChecking As Boolean
        Public Property Z_Val_FieldReference As Object
        Public Property Z_Val_MaskEdit As String
        Public Property Z_Val_RegExPattern As RegularExpressionModes
        Public Property Z_Val_Required As Boolean
        Public Property Z_Val_ShowErrorIcon As Boolean
        Public Property Z_Val_ValidationMode As ValidationModes
        Public Property Z_Val_ValidText As String
        ''' <summary>
        ''' swfrmStandardSave binds only controls whose value here is not empty.
        ''' </summary>
        Public Property ZColumnName As String
        Public Property ZControlId As Integer
        Public Property ZDataType As String
        ''' <summary>
        ''' swfrmStandardSave takes the first bound control with this set, in depth-first Controls
        ''' order, as the row key; an empty Text in it means a new row.
        ''' </summary>
        Public Property ZIsKey As Boolean
        Public Property ZNotesMiscKey As Boolean
        Public Property ZScreenPartId As Integer
        Public Property ZTableName As String
    End Class

    Public Class swComboBox
        Inherits ComboBox

        ''' <summary>
        ''' As on swTextBox, swfrmStandardSave binds this box only when the value is not empty, and
        ''' binds its SelectedValue.
        ''' </summary>
        Public Property ZColumnName As String
        ''' <summary>
        ''' Selects the combobox_definitions row whose definition_sql LoadComboBox runs.
        ''' </summary>
        Public Property ZComboBoxId As Integer
        Public Property ZControlId As Integer
        Public Property ZDataType As String
        Public Property ZIsKey As Boolean
        Public Property ZTableName As String

        ''' <summary>
        ''' Fills the list from the query that combobox_definitions holds for ZComboBoxId: its first
        ''' column is the value, its second the text shown.
        ''' </summary>
        Public Sub LoadComboBox()
            Dim definition As String = ""
            Dim reader As SqlClient.SqlDataReader = dbHelper.ExecuteReader(swglobals.gDBConnection1, CommandType.Text, _
                "SELECT definition_sql FROM combobox_definitions WHERE combobox_id = @combobox_id", New SqlClient.SqlParameter("@combobox_id", ZComboBoxId))
            ' If several rows match, the SQL of the last row read is used; if none match,
            ' definition stays empty.
            While reader.Read()
                definition = swglobals.sNullToEmpty(reader("definition_sql"))
            End While
            reader.Close()
            Dim items As New DataTable()
            ' The stored SQL runs as it stands, with no parameters.
            reader = dbHelper.ExecuteReader(swglobals.gDBConnection1, CommandType.Text, definition)
            items.Load(reader)
            reader.Close()
            ' The query must return at least two columns, or Columns(1) throws; for example,
            ' SELECT id, name gives the value id and the text name.
            ValueMember = items.Columns(0).ColumnName
            DisplayMember = items.Columns(1).ColumnName
            ' ValueMember and DisplayMember are set before the data is attached, so the list fills
            ' with the right members, and swfrmStandardSave's SelectedValue binding reads
            ' ValueMember.
            DataSource = items
        End Sub
    End Class

    Public Class swListView
        Inherits ListView

        Public Property ZAllowDelete As Boolean

        Public Sub AddRow(ByVal item As ListViewItem)
            Items.Add(item)
        End Sub
    End Class

End Namespace
