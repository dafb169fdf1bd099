' The program's standard edit window. On load it reads the ZTableName row whose key is in the ZIsKey
' control (a new row when that is empty) into myDataset and binds each control to its ZColumnName.
' Save: ValidateForm (messages added by AddErrorMessage stop the save), SaveBegin, GetNewKey for a
' new row, INSERT or UPDATE, SaveComplete.
Imports System.Data.SqlClient
Imports Melralin.Solutions.swWindowControls
Imports melralin.solutions.globals
Imports melralin.solutions.swdbhelper

Namespace Global.melralin.solutions.swfrmStandardSave

    Public Class swfrmStandardSave
        Inherits Melralin.Solutions.swfrmStandard.swfrmStandard

        Friend WithEvents swButtonSave As swButtonGeneric
        Public Property ZTableName As String
        ''' <summary>
        ''' Cleared at the start of each save, so a later attempt does not show messages from an
        ''' earlier one.
        ''' </summary>
        Private ReadOnly errorMessages As New List(Of String)
        ''' <summary>
        ''' Set on Load and read by the save click to build the UPDATE's WHERE.
        ''' </summary>
        Private keyColumn As String
        Private isNewRow As Boolean

        Public Sub New()
            swButtonSave = AddStandardButton("swButtonSave", "Save", 78)
        End Sub

        Public Overridable Function SaveBegin() As Boolean
            Return True
        End Function

        Public Overridable Function SaveComplete() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Called only for a new row, before the row's values are collected, so a key written to
        ''' the key control or row here goes into the INSERT.
        ''' </summary>
        Public Overridable Function GetNewKey() As Boolean
            Return True
        End Function

        Public Overridable Function ValidateForm() As Boolean
            Return True
        End Function

        Public Sub AddErrorMessage(ByVal message As String)
            errorMessages.Add(message)
        End Sub

        ''' <summary>
        ''' The text boxes and combo boxes on the window that name a column.
        ''' </summary>
        Private Function BoundControls(ByVal parent As Control) As List(Of Control)
            Dim found As New List(Of Control)
            For Each child As Control In parent.Controls
                If (TypeOf child Is swTextBox OrElse TypeOf child Is swComboBox) AndAlso CObj(child).ZColumnName <> "" Then found.Add(child)
                ' The search also goes into nested containers such as panels and group boxes,
                ' depth-first, and this order decides which key control comes first.
                found.AddRange(BoundControls(child))
            Next
            Return found
        End Function

        Private Sub swfrmStandardSave_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Dim controls As List(Of Control) = BoundControls(Me)
            ' First throws when no bound control has ZIsKey set, so every such window needs one.
            Dim keyControl As Object = controls.First(Function(c) CObj(c).ZIsKey)
            keyColumn = keyControl.ZColumnName
            ' With an empty key, the query compares the column to NULL, which matches no row under
            ' SQL Server's default ANSI_NULLS, so Load fills only the table's columns.
            isNewRow = keyControl.Text = ""
            Dim table As New DataTable(ZTableName)
            Dim reader As SqlDataReader = dbHelper.ExecuteReader(swglobals.gDBConnection1, CommandType.Text, _
                "SELECT * FROM " & ZTableName & " WHERE " & keyColumn & " = @key", New SqlParameter("@key", If(isNewRow, CObj(DBNull.Value), keyControl.Text)))
            table.Load(reader)
            reader.Close()
            ' This blank row gives the bindings a current row to edit.
            If isNewRow Then table.Rows.Add(table.NewRow())
            myDataset.Tables.Add(table)
            For Each c As Control In controls
                If table.Columns.Contains(CObj(c).ZColumnName) Then
                    ' Controls whose column is missing from the table are skipped;
                    ' OnPropertyChanged pushes each edit into the row as it happens; for example,
                    ' column name binds to ZTableName.name.
                    c.DataBindings.Add(If(TypeOf c Is ComboBox, "SelectedValue", "Text"), myDataset, ZTableName & "." & CObj(c).ZColumnName, True, DataSourceUpdateMode.OnPropertyChanged)
                End If
            Next
        End Sub

        Private Sub swButtonSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles swButtonSave.Click
            Dim manager As BindingManagerBase = BindingContext(myDataset, ZTableName)
            ' This commits the focused control's pending edit before ValidateForm reads the
            ' values.
            manager.EndCurrentEdit()
            errorMessages.Clear()
            If Not ValidateForm() OrElse errorMessages.Count > 0 Then
                MessageBox.Show(String.Join(vbCrLf, errorMessages))
                Exit Sub
            End If
            If Not SaveBegin() Then Exit Sub
            If isNewRow AndAlso Not GetNewKey() Then Exit Sub
            Dim row As DataRowView = CType(manager.Current, DataRowView)
            row.EndEdit()
            Dim columns As New List(Of String)
            Dim parameters As New List(Of SqlParameter)
            ' Every column from SELECT * goes into the statement under a parameter named after it;
            ' for example, id and name give INSERT INTO t (id, name) VALUES (@id, @name).
            For Each column As DataColumn In row.Row.Table.Columns
                columns.Add(column.ColumnName)
                parameters.Add(New SqlParameter("@" & column.ColumnName, row(column.ColumnName)))
            Next
            Dim sql As String
            If isNewRow Then
                sql = "INSERT INTO " & ZTableName & " (" & String.Join(", ", columns) & ") VALUES (@" & String.Join(", @", columns) & ")"
            Else
                ' The SET includes the key column, and the WHERE reuses the same @key parameter;
                ' for example, with patient_id this gives ... patient_id = @patient_id WHERE
                ' patient_id = @patient_id.
                sql = "UPDATE " & ZTableName & " SET " & String.Join(", ", columns.Select(Function(c) c & " = @" & c)) & " WHERE " & keyColumn & " = @" & keyColumn
            End If
            ' Database errors are not caught here, and the window closes only when SaveComplete
            ' returns True.
            dbHelper.ExecuteNonQuery(swglobals.gDBConnection1, CommandType.Text, sql, parameters.ToArray())
            If SaveComplete() Then Close()
        End Sub

    End Class

End Namespace
