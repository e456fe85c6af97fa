Imports System.Reflection
Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts from the sample database and the program's settings, with the form open as
''' the given user; modal boxes are answered from a timer.
''' </summary>
Public MustInherit Class FormTestBase
    Implements IDisposable

    Protected Form As OESLSUpdt

    Protected Sub New()
        LoadSettings()
        Dim db As String = AppDomain.CurrentDomain.BaseDirectory
        While Not IO.File.Exists(IO.Path.Combine(db, "db", "schema.sql"))
            db = IO.Path.GetDirectoryName(db.TrimEnd(IO.Path.DirectorySeparatorChar))
        End While
        Dim sql As String = IO.File.ReadAllText(IO.Path.Combine(db, "db", "schema.sql")) & IO.File.ReadAllText(IO.Path.Combine(db, "db", "seed.sql"))
        Using conn As New MySqlConnection(dsnCompStr), cmd As New MySqlCommand(sql, conn)
            conn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Protected Function OpenForm(Optional ByVal userId As String = "USER1", Optional ByVal userType As String = "U") As OESLSUpdt
        sUserId = userId
        sUserType = userType
        Form = New OESLSUpdt()
        Form.Show()
        Application.DoEvents()
        Return Form
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
    End Sub

    Protected Shared Function Scalar(ByVal sql As String) As Object
        Return QueryTable(sql).Rows(0)(0)
    End Function

    ''' <summary>Moves to the next voucher until vochno is the one wanted.</summary>
    Protected Sub BrowseTo(ByVal wanted As String)
        For i As Integer = 1 To 10
            If Form.vochno.Text = wanted Then Exit Sub
            Form.cmdNext.PerformClick()
        Next
        Assert.Equal(wanted, Form.vochno.Text)
    End Sub

    ''' <summary>Types a value into a grid cell through the grid's editing control.</summary>
    Protected Sub TypeCell(ByVal row As Integer, ByVal column As String, ByVal text As String)
        Dim grid As DataGridView = Form.DataGridView1
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.EndEdit()
    End Sub

    ''' <summary>Raises a control's event the way the control itself does, through its On method.</summary>
    Protected Shared Sub Raise(ByVal control As Control, ByVal onMethod As String, ByVal args As EventArgs)
        control.GetType().GetMethod(onMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(control, {args})
    End Sub

    ''' <summary>An answer that closes a modal box with the result.</summary>
    Protected Shared Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>An answer to the lookup dialog: narrows it by the text and takes the first row.</summary>
    Protected Shared Function Pick(ByVal filter As String) As Action(Of Form)
        Return Sub(f)
                   Dim dialog As HelpDialog = f
                   dialog.FilterBox.Text = filter
                   dialog.RowsGrid.CurrentCell = dialog.RowsGrid.Rows(0).Cells(0)
                   dialog.OkButton.PerformClick()
               End Sub
    End Function
End Class

''' <summary>
''' Answers, in order, the modal boxes opened while it lives, and keeps their texts. A box with no
''' answer left is cancelled and noted, so a test never hangs.
''' </summary>
Public Class ModalAnswers
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly mAnswers As Queue(Of Action(Of Form))
    Private ReadOnly mSeen As New HashSet(Of Form)
    Private WithEvents mTimer As New Timer With {.Interval = 50}

    Public Sub New(ByVal ParamArray answers As Action(Of Form)())
        mAnswers = New Queue(Of Action(Of Form))(answers)
        mTimer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible OrElse mSeen.Contains(f) Then Continue For
            mSeen.Add(f)
            Dim field As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Texts.Add(If(field Is Nothing, f.Text, CStr(field.GetValue(f))))
            If mAnswers.Count > 0 Then
                mAnswers.Dequeue()(f)
            Else
                Texts.Add("(unanswered)")
                f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Stop()
        mTimer.Dispose()
    End Sub
End Class
