' Drives the screens as a user does: finds their controls by name, answers the modal windows they
' open, and reads and writes the test database through the program's own dbHelper.
Imports System.Data.SqlClient
Imports System.Reflection
Imports melralin.solutions.globals
Imports melralin.solutions.swdbhelper

Public Module Ui

    ''' <summary>
    ''' Runs the action while a timer answers each modal window that it opens; returns each window's texts.
    ''' </summary>
    Public Function Answering(ByVal answer As DialogResult, ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer()
        timer.Interval = 100
        AddHandler timer.Tick, Sub()
                                   For Each window As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                       If window.Modal Then
                                           seen.Add(Texts(window))
                                           window.DialogResult = answer
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>
    ''' The window's class and title, and the text fields of its own classes: a message box's message,
    ''' a browser's address.
    ''' </summary>
    Private Function Texts(ByVal window As Form) As String
        Dim parts As New List(Of String) From {window.GetType().Name, window.Text}
        Dim type As Type = window.GetType()
        While type IsNot GetType(Form)
            For Each field As FieldInfo In type.GetFields(BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                If field.FieldType Is GetType(String) Then parts.Add(CStr(field.GetValue(window)))
            Next
            type = type.BaseType
        End While
        Return String.Join(" | ", parts)
    End Function

    Public Function Find(Of T As Control)(ByVal window As Control, ByVal name As String) As T
        Return DirectCast(window.Controls.Find(name, True).Single(), T)
    End Function

    Public Sub Click(ByVal window As Control, ByVal name As String)
        Find(Of Button)(window, name).PerformClick()
        Application.DoEvents()
    End Sub

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>
    ''' The list's rows, each as its cells joined by "|".
    ''' </summary>
    Public Function Rows(ByVal list As ShowProviderForOnlineInterfaces) As String()
        Return Find(Of ListView)(list, "lvProviders").Items.Cast(Of ListViewItem)().Select(Function(item) String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function

    Public Sub SelectRow(ByVal list As ShowProviderForOnlineInterfaces, ByVal index As Integer)
        Find(Of ListView)(list, "lvProviders").Items(index).Selected = True
    End Sub

    ''' <summary>
    ''' Runs SQL whose values are @p0, @p1, ... in order.
    ''' </summary>
    Public Sub Sql(ByVal text As String, ByVal ParamArray values() As Object)
        dbHelper.ExecuteNonQuery(swglobals.gDBConnection1, CommandType.Text, text, values.Select(Function(v, i) New SqlParameter("@p" & i, v)).ToArray())
    End Sub

    Public Function Scalar(ByVal text As String) As Object
        Dim reader As SqlDataReader = dbHelper.ExecuteReader(swglobals.gDBConnection1, CommandType.Text, text)
        Dim value As Object = Nothing
        While reader.Read()
            value = reader(0)
        End While
        reader.Close()
        Return value
    End Function

    Public Sub AddLink(ByVal id As Integer, ByVal office As Integer, ByVal provider As Integer, ByVal vendor As Integer, ByVal userName As String, ByVal password As String, ByVal email As String)
        Sql("INSERT INTO online_interfaces (online_interface_id, office_id, provider_id, vendor_id, provider_user_name, provider_user_password, email) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", id, office, provider, vendor, userName, password, email)
    End Sub

End Module
