Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' The forms' default instances belong to one thread, so every test runs on the same one. A timer
''' answers the message boxes (OK, or the next of Answers) and hands other dialogs to OnDialog.
''' </summary>
Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private Worker As Thread
    Public ReadOnly Boxes As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Public OnDialog As Action(Of Form)

    Public Sub Run(job As Action)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        SyncLock Work
            If Worker Is Nothing Then
                Worker = New Thread(Sub()
                                        For Each a As Action In Work.GetConsumingEnumerable()
                                            a()
                                        Next
                                    End Sub)
                Worker.IsBackground = True
                Worker.SetApartmentState(ApartmentState.STA)
                Worker.Start()
                Work.Add(AddressOf StartProgram)
            End If
        End SyncLock
        Work.Add(Sub()
                     Try
                         Boxes.Clear()
                         Answers.Clear()
                         job()
                     Catch ex As Exception
                         failure = If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)
                     End Try
                     done.Set()
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub StartProgram()
        IO.Directory.SetCurrentDirectory(IO.Path.GetDirectoryName(GetType(MainFrm).Assembly.Location))
        Dim answering As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler answering.Tick, AddressOf Answer
        answering.Start()
        My.MyProject.Forms.MainFrm.Show()
        Application.DoEvents()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Boxes.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            ElseIf f.Modal AndAlso OnDialog IsNot Nothing Then
                Dim handle As Action(Of Form) = OnDialog
                OnDialog = Nothing
                f.BeginInvoke(handle, f)
            End If
        Next
    End Sub

    Public Function Frm() As MainFrm
        Return My.MyProject.Forms.MainFrm
    End Function

    Public Function Cell(name As String) As PictureBox
        Return CType(Frm().Controls(name), PictureBox)
    End Function

    ''' <summary>Calls a private handler of a form, as a click on it does.</summary>
    Public Sub Click(form As Object, handler As String)
        form.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' A running game between two people with only the given pawns on the board (cell names
    ''' without "pb_"), and the given colour to move.
    ''' </summary>
    Public Sub Place(reds As String, yellows As String, Optional toMove As Integer = 0)
        Initplayers()
        ResetBoard()
        For Each pb In Frm().Controls.OfType(Of PictureBox)().Where(Function(p) p.Name.Length = 6 And p.Name.StartsWith("pb_"))
            pb.Image = Nothing
            pb.Tag = ""
        Next
        PutAll(reds, 12, 23)
        PutAll(yellows, 0, 11)
        GameStage = "Running"
        CurrentPlayer = toMove
        AnalyseMe(PlayerSequence(toMove).myColor)
    End Sub

    ''' <summary>Puts pawns from first on the named cells, and the rest up to last in WasteBin.</summary>
    Private Sub PutAll(names As String, first As Integer, last As Integer)
        Dim Inx As Integer = first
        For Each name In names.Split(","c).Where(Function(n) n <> "")
            Put(Inx, name)
            Inx += 1
        Next
        For i = Inx To last
            Pawns(i).MyCurrentLocation = Frm().WasteBin
        Next
    End Sub

    Private Sub Put(Inx As Integer, name As String)
        Pawns(Inx).MyCurrentLocation = Cell("pb_" & name)
        Pawns(Inx).MyCurrentLocation.Tag = Pawns(Inx).MyStartPosition.Name
        Pawns(Inx).MyCurrentLocation.Image = If(Pawns(Inx).MyColor = "Red", My.MyProject.Forms.graphics.pb_red.Image, My.MyProject.Forms.graphics.pb_yellow.Image)
    End Sub

    ''' <summary>The pawn drop a user makes by drag and drop.</summary>
    Public Sub Drop(source As String, destination As String)
        DoBoardDragDrop(Nothing, Nothing, Cell("pb_" & source), Cell("pb_" & destination))
    End Sub

    ''' <summary>Undo without a restore point, from the newest move down to the given row of the list.</summary>
    Public Sub Undo(row As Integer)
        Dim form As Rollback = My.MyProject.Forms.Rollback
        form.Show()
        form.lv.Items(row).Selected = True
        form.chk_restorepoint.Checked = False
        Try
            form.btn_undo.PerformClick()
        Finally
            form.Close()
        End Try
    End Sub

    Public Function Count(sqlText As String) As Integer
        Return CInt(SQL.Get_String(sqlText))
    End Function

    ''' <summary>Where each pawn stands, as one line.</summary>
    Public Function Board() As String
        Return String.Join(",", Pawns.Select(Function(p) p.MyCurrentLocation.Name))
    End Function
End Module
