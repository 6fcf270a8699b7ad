' Runs the main game window. On load it sets the log folder and a timestamped debug log path, then
' builds the board fields, players and pawns through Init. Each of the 25 board picture boxes,
' columns A to E by rows 01 to 05, sends its mouse and drag events to the shared DoBoard* routines
' and holds no board logic of its own. Menu items and picture-box buttons start, save, restore and
' remove games, offer a draw, surrender, skip a move, undo, exit and open help. Shared state lives
' in Init. GameStage is compared with the strings "Running" and "Idle" to decide which actions are
' open. Dialogs raise CancelWasPressed, which the handlers here read after the dialog closes and
' then set back to False.
Imports System.IO

Namespace Alquerque
''' <summary>
''' Controls named pb_ plus a column letter and a row number are the board fields. Each field has
''' the same seven event handlers, and they differ only in the control they listen to.
''' </summary>
Public Class MainFrm

    ''' <summary>
    ''' LogDir must be set before DebugLogFile, because the debug path is built by combining with
    ''' LogDir. This method only stores the two paths and creates no folder or file itself.
    ''' </summary>
    Private Sub MainFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'prepare logfile/debuglogfile
        Init.LogDir = Path.Combine(My.Application.Info.DirectoryPath, "log")

        ' Date.Now is read once for each part, and each part is appended with no padding or
        ' separator. For example, month 3, day 7, hour 9, minute 5 and second 4 add "37954" after
        ' the year, followed by ".log".
        Init.DebugLogFile = Path.Combine(Init.LogDir, "Debugrun_" & Date.Now.Year.ToString & Date.Now.Month.ToString & Date.Now.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute & Date.Now.Second & ".log")

        'initialize board (boardfields, players and pawns)
        Init.InitBuren()
        Init.Initplayers()
        Init.InitPawns()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Init.GenerateVeldenDefinitie()
    End Sub

    ''' <summary>
    ''' Field C03 is the template for every field: MouseUp, DragEnter, DragDrop, MouseMove,
    ''' MouseDown, MouseLeave and DragLeave each forward to the matching DoBoard* routine. Changes
    ''' to board behaviour therefore belong in those routines, not in these per-field stubs.
    ''' </summary>
    Private Sub pb_C03_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_C03.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_C03_DragEnter(sender As Object, e As DragEventArgs) Handles pb_C03.DragEnter
        ' Snd = sender converts Object to PictureBox implicitly. This compiles only with Option
        ' Strict Off and throws InvalidCastException if the sender is not a PictureBox.
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_C03_DragDrop(sender As Object, e As DragEventArgs) Handles pb_C03.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        ' The dragged control travels in the drag data as a PictureBox. GetData returns Nothing
        ' when the data holds no PictureBox format, such as a file dragged in from outside, and
        ' that Nothing is passed on as SndPb.
        SndPb = e.Data.GetData(GetType(PictureBox))
        ' The control receiving the drop is the destination field, so sender and DestPb are the
        ' same object passed twice.
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_C03_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_C03.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_C03_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_C03.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_C03MouseLeave(sender As Object, e As EventArgs) Handles pb_C03.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_C03_DragLeave(sender As Object, e As EventArgs) Handles pb_C03.DragLeave
        ' This passes the field control by name. Because the handler listens only to pb_C03, that
        ' control is the same object as sender.
        DoBoardDragLeave(sender, e, pb_C03)
    End Sub

    ''' <summary>
    ''' Field A01 uses the same seven-handler pattern as C03.
    ''' </summary>
    Private Sub pb_A01_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_A01.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_A01_DragEnter(sender As Object, e As DragEventArgs) Handles pb_A01.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_A01_DragDrop(sender As Object, e As DragEventArgs) Handles pb_A01.DragDrop
        ' Declaring and assigning SndPb in one statement behaves the same as the two-step form
        ' used for C03.
        Dim SndPb As PictureBox = e.Data.GetData(GetType(PictureBox))
        Dim DestPb As PictureBox
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_A01_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_A01.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_A01_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_A01.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_A01MouseLeave(sender As Object, e As EventArgs) Handles pb_A01.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_A01_DragLeave(sender As Object, e As EventArgs) Handles pb_A01.DragLeave
        ' The control passed here must match the Handles clause; copying a block for a new field
        ' without renaming this argument would report the wrong field.
        DoBoardDragLeave(sender, e, pb_A01)
    End Sub

    ''' <summary>
    ''' Field A02 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_A02_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_A02.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_A02_DragEnter(sender As Object, e As DragEventArgs) Handles pb_A02.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_A02_DragDrop(sender As Object, e As DragEventArgs) Handles pb_A02.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_A02_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_A02.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_A02_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_A02.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_A02MouseLeave(sender As Object, e As EventArgs) Handles pb_A02.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_A02_DragLeave(sender As Object, e As EventArgs) Handles pb_A02.DragLeave
        DoBoardDragLeave(sender, e, pb_A02)
    End Sub

    ''' <summary>
    ''' Field A03 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_A03_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_A03.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_A03_DragEnter(sender As Object, e As DragEventArgs) Handles pb_A03.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_A03_DragDrop(sender As Object, e As DragEventArgs) Handles pb_A03.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_A03_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_A03.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_A03_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_A03.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_A03MouseLeave(sender As Object, e As EventArgs) Handles pb_A03.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_A03_DragLeave(sender As Object, e As EventArgs) Handles pb_A03.DragLeave
        DoBoardDragLeave(sender, e, pb_A03)
    End Sub

    ''' <summary>
    ''' Field A04 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_A04_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_A04.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_A04_DragEnter(sender As Object, e As DragEventArgs) Handles pb_A04.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_A04_DragDrop(sender As Object, e As DragEventArgs) Handles pb_A04.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_A04_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_A04.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_A04_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_A04.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_A04MouseLeave(sender As Object, e As EventArgs) Handles pb_A04.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_A04_DragLeave(sender As Object, e As EventArgs) Handles pb_A04.DragLeave
        DoBoardDragLeave(sender, e, pb_A04)
    End Sub

    ''' <summary>
    ''' Field A05 uses the same pattern as C03, with the one-statement SndPb declaration.
    ''' </summary>
    Private Sub pb_A05_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_A05.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_A05_DragEnter(sender As Object, e As DragEventArgs) Handles pb_A05.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_A05_DragDrop(sender As Object, e As DragEventArgs) Handles pb_A05.DragDrop
        Dim SndPb As PictureBox = e.Data.GetData(GetType(PictureBox))
        Dim DestPb As PictureBox
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_A05_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_A05.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_A05_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_A05.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_A05MouseLeave(sender As Object, e As EventArgs) Handles pb_A05.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_A05_DragLeave(sender As Object, e As EventArgs) Handles pb_A05.DragLeave
        DoBoardDragLeave(sender, e, pb_A05)
    End Sub

    ''' <summary>
    ''' Field B05 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_B05_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_B05.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_B05_DragEnter(sender As Object, e As DragEventArgs) Handles pb_B05.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_B05_DragDrop(sender As Object, e As DragEventArgs) Handles pb_B05.DragDrop
        Dim SndPb As PictureBox = e.Data.GetData(GetType(PictureBox))
        Dim DestPb As PictureBox
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_B05_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_B05.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_B05_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_B05.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_B05MouseLeave(sender As Object, e As EventArgs) Handles pb_B05.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_B05_DragLeave(sender As Object, e As EventArgs) Handles pb_B05.DragLeave
        DoBoardDragLeave(sender, e, pb_B05)
    End Sub

    ''' <summary>
    ''' Field B03 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_B03_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_B03.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_B03_DragEnter(sender As Object, e As DragEventArgs) Handles pb_B03.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_B03_DragDrop(sender As Object, e As DragEventArgs) Handles pb_B03.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_B03_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_B03.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_B03_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_B03.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_B03MouseLeave(sender As Object, e As EventArgs) Handles pb_B03.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_B03_DragLeave(sender As Object, e As EventArgs) Handles pb_B03.DragLeave
        DoBoardDragLeave(sender, e, pb_B03)
    End Sub

    ''' <summary>
    ''' Field B02 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_B02_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_B02.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_B02_DragEnter(sender As Object, e As DragEventArgs) Handles pb_B02.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_B02_DragDrop(sender As Object, e As DragEventArgs) Handles pb_B02.DragDrop
        Dim SndPb As PictureBox = e.Data.GetData(GetType(PictureBox))
        Dim DestPb As PictureBox
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_B02_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_B02.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_B02_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_B02.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_B02MouseLeave(sender As Object, e As EventArgs) Handles pb_B02.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_B02_DragLeave(sender As Object, e As EventArgs) Handles pb_B02.DragLeave
        DoBoardDragLeave(sender, e, pb_B02)
    End Sub

    ''' <summary>
    ''' Field B01 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_B01_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_B01.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_B01_DragEnter(sender As Object, e As DragEventArgs) Handles pb_B01.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_B01_DragDrop(sender As Object, e As DragEventArgs) Handles pb_B01.DragDrop
        Dim SndPb As PictureBox = e.Data.GetData(GetType(PictureBox))
        Dim DestPb As PictureBox
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_B01_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_B01.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_B01_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_B01.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_B01MouseLeave(sender As Object, e As EventArgs) Handles pb_B01.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_B01_DragLeave(sender As Object, e As EventArgs) Handles pb_B01.DragLeave
        DoBoardDragLeave(sender, e, pb_B01)
    End Sub

    ''' <summary>
    ''' Field C01 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_C01_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_C01.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_C01_DragEnter(sender As Object, e As DragEventArgs) Handles pb_C01.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_C01_DragDrop(sender As Object, e As DragEventArgs) Handles pb_C01.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_C01_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_C01.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_C01_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_C01.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_C01MouseLeave(sender As Object, e As EventArgs) Handles pb_C01.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_C01_DragLeave(sender As Object, e As EventArgs) Handles pb_C01.DragLeave
        DoBoardDragLeave(sender, e, pb_C01)
    End Sub

    ''' <summary>
    ''' Field C02 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_C02_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_C02.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_C02_DragEnter(sender As Object, e As DragEventArgs) Handles pb_C02.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_C02_DragDrop(sender As Object, e As DragEventArgs) Handles pb_C02.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_C02_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_C02.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_C02_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_C02.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_C02MouseLeave(sender As Object, e As EventArgs) Handles pb_C02.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_C02_DragLeave(sender As Object, e As EventArgs) Handles pb_C02.DragLeave
        DoBoardDragLeave(sender, e, pb_C02)
    End Sub

    ''' <summary>
    ''' Field D01 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_D01_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_D01.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_D01_DragEnter(sender As Object, e As DragEventArgs) Handles pb_D01.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_D01_DragDrop(sender As Object, e As DragEventArgs) Handles pb_D01.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_D01_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_D01.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_D01_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_D01.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_D01MouseLeave(sender As Object, e As EventArgs) Handles pb_D01.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_D01_DragLeave(sender As Object, e As EventArgs) Handles pb_D01.DragLeave
        DoBoardDragLeave(sender, e, pb_D01)
    End Sub

    ''' <summary>
    ''' Field D02 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_D02_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_D02.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_D02_DragEnter(sender As Object, e As DragEventArgs) Handles pb_D02.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_D02_DragDrop(sender As Object, e As DragEventArgs) Handles pb_D02.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_D02_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_D02.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_D02_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_D02.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_D02MouseLeave(sender As Object, e As EventArgs) Handles pb_D02.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_D02_DragLeave(sender As Object, e As EventArgs) Handles pb_D02.DragLeave
        DoBoardDragLeave(sender, e, pb_D02)
    End Sub

    ''' <summary>
    ''' Field D03 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_D03_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_D03.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_D03_DragEnter(sender As Object, e As DragEventArgs) Handles pb_D03.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_D03_DragDrop(sender As Object, e As DragEventArgs) Handles pb_D03.DragDrop
        Dim SndPb As PictureBox = e.Data.GetData(GetType(PictureBox))
        Dim DestPb As PictureBox
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_D03_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_D03.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_D03_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_D03.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_D03MouseLeave(sender As Object, e As EventArgs) Handles pb_D03.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_D03_DragLeave(sender As Object, e As EventArgs) Handles pb_D03.DragLeave
        DoBoardDragLeave(sender, e, pb_D03)
    End Sub

    ''' <summary>
    ''' Field D05 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_D05_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_D05.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_D05_DragEnter(sender As Object, e As DragEventArgs) Handles pb_D05.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_D05_DragDrop(sender As Object, e As DragEventArgs) Handles pb_D05.DragDrop
        Dim SndPb As PictureBox = e.Data.GetData(GetType(PictureBox))
        Dim DestPb As PictureBox
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_D05_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_D05.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_D05_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_D05.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_D05MouseLeave(sender As Object, e As EventArgs) Handles pb_D05.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_D05_DragLeave(sender As Object, e As EventArgs) Handles pb_D05.DragLeave
        DoBoardDragLeave(sender, e, pb_D05)
    End Sub

    ''' <summary>
    ''' Field E01 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_E01_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_E01.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_E01_DragEnter(sender As Object, e As DragEventArgs) Handles pb_E01.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_E01_DragDrop(sender As Object, e As DragEventArgs) Handles pb_E01.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_E01_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_E01.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_E01_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_E01.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_E01MouseLeave(sender As Object, e As EventArgs) Handles pb_E01.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_E01_DragLeave(sender As Object, e As EventArgs) Handles pb_E01.DragLeave
        DoBoardDragLeave(sender, e, pb_E01)
    End Sub

    ''' <summary>
    ''' Field E02 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_E02_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_E02.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_E02_DragEnter(sender As Object, e As DragEventArgs) Handles pb_E02.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_E02_DragDrop(sender As Object, e As DragEventArgs) Handles pb_E02.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_E02_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_E02.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_E02_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_E02.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_E02MouseLeave(sender As Object, e As EventArgs) Handles pb_E02.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_E02_DragLeave(sender As Object, e As EventArgs) Handles pb_E02.DragLeave
        DoBoardDragLeave(sender, e, pb_E02)
    End Sub

    ''' <summary>
    ''' Field E03 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_E03_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_E03.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_E03_DragEnter(sender As Object, e As DragEventArgs) Handles pb_E03.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_E03_DragDrop(sender As Object, e As DragEventArgs) Handles pb_E03.DragDrop
        Dim SndPb As PictureBox = e.Data.GetData(GetType(PictureBox))
        Dim DestPb As PictureBox
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_E03_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_E03.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_E03_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_E03.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_E03MouseLeave(sender As Object, e As EventArgs) Handles pb_E03.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_E03_DragLeave(sender As Object, e As EventArgs) Handles pb_E03.DragLeave
        DoBoardDragLeave(sender, e, pb_E03)
    End Sub

    ''' <summary>
    ''' Field E04 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_E04_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_E04.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_E04_DragEnter(sender As Object, e As DragEventArgs) Handles pb_E04.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_E04_DragDrop(sender As Object, e As DragEventArgs) Handles pb_E04.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_E04_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_E04.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_E04_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_E04.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_E04MouseLeave(sender As Object, e As EventArgs) Handles pb_E04.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_E04_DragLeave(sender As Object, e As EventArgs) Handles pb_E04.DragLeave
        DoBoardDragLeave(sender, e, pb_E04)
    End Sub

    ''' <summary>
    ''' Field E05 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_E05_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_E05.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_E05_DragEnter(sender As Object, e As DragEventArgs) Handles pb_E05.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_E05_DragDrop(sender As Object, e As DragEventArgs) Handles pb_E05.DragDrop
        Dim SndPb As PictureBox = e.Data.GetData(GetType(PictureBox))
        Dim DestPb As PictureBox
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_E05_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_E05.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_E05_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_E05.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_E05MouseLeave(sender As Object, e As EventArgs) Handles pb_E05.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_E05_DragLeave(sender As Object, e As EventArgs) Handles pb_E05.DragLeave
        DoBoardDragLeave(sender, e, pb_E05)
    End Sub

    ''' <summary>
    ''' Field C04 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_C04_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_C04.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_C04_DragEnter(sender As Object, e As DragEventArgs) Handles pb_C04.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_C04_DragDrop(sender As Object, e As DragEventArgs) Handles pb_C04.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_C04_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_C04.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_C04_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_C04.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_C04MouseLeave(sender As Object, e As EventArgs) Handles pb_C04.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_C04_DragLeave(sender As Object, e As EventArgs) Handles pb_C04.DragLeave
        DoBoardDragLeave(sender, e, pb_C04)
    End Sub

    ''' <summary>
    ''' Field C05 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_C05_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_C05.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_C05_DragEnter(sender As Object, e As DragEventArgs) Handles pb_C05.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_C05_DragDrop(sender As Object, e As DragEventArgs) Handles pb_C05.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_C05_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_C05.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_C05_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_C05.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_C05MouseLeave(sender As Object, e As EventArgs) Handles pb_C05.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_C05_DragLeave(sender As Object, e As EventArgs) Handles pb_C05.DragLeave
        DoBoardDragLeave(sender, e, pb_C05)
    End Sub

    ''' <summary>
    ''' Field D04 uses the same pattern as C03.
    ''' </summary>
    Private Sub pb_D04_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_D04.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_D04_DragEnter(sender As Object, e As DragEventArgs) Handles pb_D04.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_D04_DragDrop(sender As Object, e As DragEventArgs) Handles pb_D04.DragDrop
        Dim SndPb As PictureBox
        Dim DestPb As PictureBox
        SndPb = e.Data.GetData(GetType(PictureBox))
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_D04_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_D04.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_D04_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_D04.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_D04MouseLeave(sender As Object, e As EventArgs) Handles pb_D04.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_D04_DragLeave(sender As Object, e As EventArgs) Handles pb_D04.DragLeave
        DoBoardDragLeave(sender, e, pb_D04)
    End Sub

    ''' <summary>
    ''' Field B04 is the 25th field, and with it every column A to E and row 01 to 05 has a handler
    ''' set.
    ''' </summary>
    Private Sub pb_B04_MouseUp(sender As Object, e As MouseEventArgs) Handles pb_B04.MouseUp
        DoBoardMouseUp(sender, e)
    End Sub

    Private Sub pb_B04_DragEnter(sender As Object, e As DragEventArgs) Handles pb_B04.DragEnter
        Dim Snd As PictureBox
        Snd = sender
        DoBoardDragEnter(sender, e, Snd)
    End Sub

    Private Sub pb_B04_DragDrop(sender As Object, e As DragEventArgs) Handles pb_B04.DragDrop
        Dim SndPb As PictureBox = e.Data.GetData(GetType(PictureBox))
        Dim DestPb As PictureBox
        DestPb = sender
        DoBoardDragDrop(sender, e, SndPb, DestPb)
    End Sub

    Private Sub pb_B04_MouseMove(sender As Object, e As MouseEventArgs) Handles pb_B04.MouseMove
        DoBoardMouseMove(sender, e)
    End Sub

    Private Sub pb_B04_MouseDown(sender As Object, e As MouseEventArgs) Handles pb_B04.MouseDown
        DoBoardMouseDown(sender, e)
    End Sub

    Private Sub pb_B04MouseLeave(sender As Object, e As EventArgs) Handles pb_B04.MouseLeave
        DoBoardMouseLeave(sender, e)
    End Sub

    Private Sub pb_B04_DragLeave(sender As Object, e As EventArgs) Handles pb_B04.DragLeave
        DoBoardDragLeave(sender, e, pb_B04)
    End Sub

    ''' <summary>
    ''' This is the New Game menu item. While a game is running, the user must confirm first, and
    ''' answering No leaves the game untouched. The same steps are repeated in
    ''' pb_new_game_active_Click, so the two must be changed together.
    ''' </summary>
    Private Sub NewGameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewGameToolStripMenuItem.Click
        If Init.GameStage = "Running" Then
            Select Case MsgBox("Realy stop current game and reset board?", vbQuestion + vbYesNo, "Game interrupted by user")
                Case vbYes
                    ' ShowDialog blocks until the player-choice dialog closes, so CancelWasPressed
                    ' is read only after the user has chosen or cancelled.
                    ChoosePlayers.ShowDialog()
                    If Init.CancelWasPressed Then
                        ' The flag is cleared before leaving, so the next read of CancelWasPressed
                        ' starts from False. The board stays as it was.
                        Init.CancelWasPressed = False
                        Exit Sub
                    End If

                    ' SetUpNewGame runs only when player choice was not cancelled. In a running
                    ' game, this is the point where the current game is replaced.
                    Init.SetUpNewGame()
            End Select
        Else
            ' Any stage other than "Running" goes straight to player choice without a confirmation
            ' prompt.
            ChoosePlayers.ShowDialog()
            If Init.CancelWasPressed Then
                Init.CancelWasPressed = False
                Exit Sub
            End If
            Init.SetUpNewGame()
        End If

    End Sub

    Private Sub pb_new_game_MouseEnter(sender As Object, e As EventArgs) Handles pb_new_game.MouseEnter
        ' Hover images are taken from picture boxes on the graphics form. This button changes
        ' image in every stage, unlike the undo, draw and yield buttons.
        pb_new_game.Image = graphics.pb_new_game_gotfocus.Image
    End Sub

    Private Sub pb_new_game_MouseLeave(sender As Object, e As EventArgs) Handles pb_new_game.MouseLeave
        pb_new_game.Image = graphics.pb_new_game_active.Image
    End Sub

    ''' <summary>
    ''' The new-game picture button works step for step like NewGameToolStripMenuItem_Click:
    ''' confirmation while running, modal player choice, cancel check, then SetUpNewGame.
    ''' </summary>
    Private Sub pb_new_game_active_Click(sender As Object, e As EventArgs) Handles pb_new_game.Click
        If Init.GameStage = "Running" Then
            Select Case MsgBox("Realy stop current game and reset board?", vbQuestion + vbYesNo, "Game interrupted by user")
                Case vbYes
                    ChoosePlayers.ShowDialog()

                    If Init.CancelWasPressed Then
                        Init.CancelWasPressed = False
                        Exit Sub
                    End If

                    Init.SetUpNewGame()
            End Select
        Else
            ChoosePlayers.ShowDialog()

            If Init.CancelWasPressed Then
                Init.CancelWasPressed = False
                Exit Sub
            End If
            Init.SetUpNewGame()
        End If

    End Sub

    Private Sub pb_undo_MouseEnter(sender As Object, e As EventArgs) Handles pb_undo.MouseEnter
        ' And binds tighter than Or, so this reads (Running And FirstMoveMade) Or
        ' RollBackPossible. With stage "Idle" and RollBackPossible True, the hover image still
        ' changes. And and Or evaluate every operand, with no short-circuit.
        If Init.GameStage = "Running" And Init.FirstMoveMade Or Init.RollBackPossible Then
            pb_undo.Image = graphics.pb_rollback_gotfocus.Image
        End If

    End Sub

    Private Sub pb_undo_Click(sender As Object, e As EventArgs) Handles pb_undo.Click
        ' This uses the same condition as the hover image, so the Rollback dialog opens exactly
        ' when the button would show its focus image.
        If Init.GameStage = "Running" And Init.FirstMoveMade Or Init.RollBackPossible Then
            Rollback.ShowDialog()
        End If
    End Sub

    Private Sub pb_undo_MouseLeave(sender As Object, e As EventArgs) Handles pb_undo.MouseLeave
        ' Leaving checks only Running And FirstMoveMade, without RollBackPossible. When only
        ' RollBackPossible is True, the button shows the inactive image while a click still opens
        ' Rollback.
        If Init.GameStage = "Running" And Init.FirstMoveMade Then
            pb_undo.Image = graphics.pb_rollback_active.Image
        Else
            pb_undo.Image = graphics.pb_rollback_inactive.Image
        End If
    End Sub

    ''' <summary>
    ''' Offers a draw from the current player to the other player. Both players see the same message
    ''' box, and the reply comes from whoever clicks.
    ''' </summary>
    Private Sub pb_draw_button_Click(sender As Object, e As EventArgs) Handles pb_draw_button.Click
        Dim msg As MsgBoxResult, s As String, OtherPlayer As Integer

        ' Not applies after the = comparison, so every stage except "Idle" passes, not only
        ' "Running".
        If Not Init.GameStage = "Idle" Then
            s = Init.PlayerSequence(Init.CurrentPlayer).myAlias & " offers a Draw."
            ' OtherPlayer gets the index of the other player: 0 gives 1 and 1 gives 0. Any other
            ' CurrentPlayer leaves OtherPlayer at its default of 0.
            Select Case Init.CurrentPlayer
                Case 0
                    OtherPlayer = 1
                Case 1
                    OtherPlayer = 0
            End Select

            ' With CurrentPlayer 1, the question names PlayerSequence(0). With CurrentPlayer 0, it
            ' names PlayerSequence(1).
            s = s & vbCrLf & Init.PlayerSequence(OtherPlayer).myAlias & ", do you accept a draw?"
            msg = MsgBox(s, vbQuestion + vbYesNoCancel, "The game asks:")

            ' A vbYesNoCancel box offers three answers. Only Yes ends the game; No and Cancel both
            ' lead to the refusal message.
            If msg = vbYes Or msg = vbOK Then
                ' SetGameOver is called with False, as in the yield handler. The draw itself is
                ' shown only through the grey current-player picture and the info text below.
                MainMod.SetGameOver(False)
                pctCurrPlayer.Image = graphics.pb_grey75.Image
                txt_info.Text = "Game ended in draw."
            Else
                MsgBox("Draw has been denied, the Game continues.")
            End If
        End If
    End Sub

    Private Sub pb_draw_button_MouseEnter(sender As Object, e As EventArgs) Handles pb_draw_button.MouseEnter
        ' The hover highlight applies only while "Running". In other stages, entering leaves the
        ' image as it is.
        If Init.GameStage = "Running" Then
            pb_draw_button.Image = graphics.pb_draw_gotfocus.Image
        End If
    End Sub

    Private Sub pb_draw_button_MouseLeave(sender As Object, e As EventArgs) Handles pb_draw_button.MouseLeave
        ' Leaving resets the image by stage, so after a game ends the button turns inactive the
        ' next time the pointer leaves it.
        If Init.GameStage = "Running" Then
            pb_draw_button.Image = graphics.pb_draw_active.Image
        Else
            pb_draw_button.Image = graphics.pb_draw_inactive.Image
        End If
    End Sub

    ''' <summary>
    ''' Lets the current player surrender. Like the draw handler, it works in every stage except
    ''' "Idle".
    ''' </summary>
    Private Sub pb_yield_button_Click(sender As Object, e As EventArgs) Handles pb_yield_button.Click
        Dim msg As MsgBoxResult, s As String
        If Not Init.GameStage = "Idle" Then
            msg = MsgBox(Init.PlayerSequence(Init.CurrentPlayer).myAlias & ", do you surrender this game?", vbQuestion + vbYesNoCancel, "The game asks:")

            ' Only Yes accepts the surrender; No and Cancel keep the game going.
            If msg = vbYes Or msg = vbOK Then
                MainMod.SetGameOver(False)

                ' The winner is chosen by colour and a fixed index. A Red current player hands the
                ' win to PlayerSequence(1) with the yellow picture, and any other colour hands it
                ' to PlayerSequence(0) with the red picture. For example, CurrentPlayer 0 with
                ' myColor "Red" gives "<alias of index 1> has won."
                If Init.PlayerSequence(Init.CurrentPlayer).myColor = "Red" Then
                    s = Init.PlayerSequence(1).myAlias & " has won."
                    pctCurrPlayer.Image = graphics.pb_yellow75.Image

                    ' The crown at (657,382), 55 by 32, overlaps lbl_current_player at (646,393).
                    ' BringToFront keeps the crown drawn above that label whatever the z-order
                    ' is by now.
                    pb_crown.BringToFront()
                    pb_crown.Visible = True
                Else
                    s = Init.PlayerSequence(0).myAlias & " has won."
                    pctCurrPlayer.Image = graphics.pb_red75.Image
                    ' The crown is brought to the front in this branch too, for the same overlap
                    ' described above.
                    pb_crown.BringToFront()
                    pb_crown.Visible = True
                End If
                ' The surrender line names PlayerSequence(CurrentPlayer) as read after SetGameOver
                ' has run, and the winner line built above is appended after a line break.
                txt_info.Text = Init.PlayerSequence(Init.CurrentPlayer).myAlias & " has surrendered." & vbCrLf & s

            Else
                MsgBox("Yield has been cancelled, the Game continues.")
            End If
        End If
    End Sub

    Private Sub pb_yield_button_MouseEnter(sender As Object, e As EventArgs) Handles pb_yield_button.MouseEnter
        ' Like the draw button, the hover highlight applies only while "Running".
        If Init.GameStage = "Running" Then
            pb_yield_button.Image = graphics.pb_yield_gotfocus.Image
        End If
    End Sub

    Private Sub pb_yield_button_MouseLeave(sender As Object, e As EventArgs) Handles pb_yield_button.MouseLeave
        ' Leaving picks the active or inactive image by stage, so the look updates only when the
        ' pointer leaves.
        If Init.GameStage = "Running" Then
            pb_yield_button.Image = graphics.pb_yield_active.Image
        Else
            pb_yield_button.Image = graphics.pb_yield_inactive.Image
        End If
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs)
        SimMod.DoYellowMove()
    End Sub

    ''' <summary>
    ''' A click swaps players without checking UserCanForgoNextMove or GameStage. Only the hover
    ''' images read that flag.
    ''' </summary>
    Private Sub forgo_move_Click(sender As Object, e As EventArgs) Handles forgo_move.Click
        MainMod.SwapPlayers()
    End Sub

    Private Sub forgo_move_MouseEnter(sender As Object, e As EventArgs) Handles forgo_move.MouseEnter
        ' The focus image appears only while UserCanForgoNextMove is True. Otherwise, entering
        ' leaves the current image.
        If Init.UserCanForgoNextMove Then
            forgo_move.Image = graphics.forgo_move_gotfocus.Image
        End If
    End Sub

    Private Sub forgo_move_MouseLeave(sender As Object, e As EventArgs) Handles forgo_move.MouseLeave
        ' Leaving sets the enabled or disabled image from the flag, so the button's look follows
        ' UserCanForgoNextMove each time the pointer leaves.
        If Init.UserCanForgoNextMove Then
            forgo_move.Image = graphics.forgo_move_enabled.Image
        Else
            forgo_move.Image = graphics.forgo_move_disabled.Image
        End If
    End Sub

    Private Sub Button1_ContextMenuStripChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub SaveCurrentGameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveCurrentGameToolStripMenuItem.Click
        ' Saving is refused in every stage except "Running".
        If Init.GameStage <> "Running" Then
            MsgBox("One can only save running Games.", vbInformation, "Alquerque says:")
            Exit Sub
        End If
        ' SaveGame opens modally. CancelWasPressed is cleared afterwards whether or not the save
        ' went ahead, so nothing on this path keeps the flag set.
        SaveGame.ShowDialog()
        If Init.CancelWasPressed Then
            Init.CancelWasPressed = False
        End If
    End Sub

    ''' <summary>
    ''' When the stage is not "Running", the restore dialog opens without asking.
    ''' </summary>
    Private Sub LoadPreviousGameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadPreviousGameToolStripMenuItem.Click
        Dim msg As MsgBoxResult
        ' The prompt offers only Yes and No, so No is the answer that reaches Exit Sub. Yes falls
        ' through to the restore dialog.
        If Init.GameStage = "Running" Then
            msg = MsgBox("Realy stop current game and restore a previous game?", vbQuestion + vbYesNo, "Game interrupted by user")

            Select Case msg
                Case MsgBoxResult.Cancel, MsgBoxResult.No
                    Exit Sub
            End Select
        End If
        ' Past the confirmation, the dialog opens in any stage. This handler itself changes no
        ' game state; only the dialog does.
        Restoregame.ShowDialog()

        ' The flag is cleared after the dialog closes, so a cancel in the restore dialog is not
        ' seen by the next code that reads CancelWasPressed.
        If Init.CancelWasPressed Then
            Init.CancelWasPressed = False
        End If
    End Sub

    ''' <summary>
    ''' It opens in every game stage and does not touch CancelWasPressed.
    ''' </summary>
    Private Sub RemoveSavedGameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveSavedGameToolStripMenuItem.Click
        RemoveSaveGames.ShowDialog()
    End Sub

    ''' <summary>
    ''' This is the Exit menu item. In a running game, the user confirms with OK; Cancel keeps the
    ''' game open.
    ''' </summary>
    Private Sub ExitGameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitGameToolStripMenuItem.Click
        If Init.GameStage = "Running" Then
            Dim msg As MsgBoxResult = MsgBox(" Please confirm to Stop and Exit this game.", vbQuestion + vbOKCancel, "Fox and Geese asks:")
            If msg = vbYes Or msg = vbOK Then
                ' Setting "Idle" before Me.Close makes FormClosing skip its own abandon prompt, so
                ' the user is asked once, not twice.
                Init.GameStage = "Idle"
                ' Me.Close raises FormClosing, which reaches the End statement unless the close is
                ' cancelled.
                Me.Close()
                Application.Exit()
                End
            End If
        Else
            ' Outside "Running", neither this handler nor FormClosing shows a prompt.
            Me.Close()
            Application.Exit()
            End
        End If
    End Sub

    ''' <summary>
    ''' This runs for every close, including the window's close box and Me.Close from the Exit item.
    ''' Any close that is not cancelled reaches End, which stops the program at once.
    ''' </summary>
    Private Sub MainFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If Init.GameStage = "Running" Then
            ' Only Yes lets the close continue. No and Cancel set e.Cancel and return before End,
            ' so the form stays open and the game goes on.
            Dim msg As MsgBoxResult = MsgBox("Do you whish to abandon the current game?", vbQuestion + vbYesNoCancel, "Game interrupted by User")
            If msg = vbYes Or msg = vbOK Then
                e.Cancel = False 'Continue exiting game
            Else
                e.Cancel = True 'do not continue exiting game
                Exit Sub
            End If
        End If
        End
    End Sub

    Private Sub AboutAgonTheQueensGuardsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutAgonTheQueensGuardsToolStripMenuItem.Click
        ' Shows the about dialog modally; no game state is read or changed here.
        frmAbout.ShowDialog()
    End Sub

    Private Sub ProfessorFinkelsAgonGameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProfessorFinkelsAgonGameToolStripMenuItem.Click
        Try
            ' The PDF path is built from the application folder. File.Exists is checked first, so
            ' a missing file gets a message instead of an exception.
            If File.Exists(Path.Combine(My.Application.Info.DirectoryPath, "Alquerque.pdf")) Then
                ' Process.Start is given the document path, so opening the PDF relies on the
                ' system's file association. Any exception it raises is caught below and shown
                ' with its message.
                System.Diagnostics.Process.Start(Path.Combine(My.Application.Info.DirectoryPath, "Alquerque.pdf"))
            Else
                MsgBox("PDF file not found", vbInformation + vbOKOnly, "The game says:")
            End If

        Catch ex As Exception
            MsgBox("Error opening file: " & ex.Message, vbOKOnly + vbExclamation, "The Game says:")
        End Try

    End Sub

    Private Sub AboutProfessorFinkelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutProfessorFinkelToolStripMenuItem.Click
        ' Shows the Finkel dialog modally; no game state is read or changed here.
        Finkel.ShowDialog()
    End Sub

    Private Sub GameRulesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GameRulesToolStripMenuItem.Click
        ' GetCommandLineArgs(0) holds the program's path, so helpPath is the folder it was started
        ' from. The PDF handler uses My.Application.Info.DirectoryPath instead.
        Dim helpPath As String = Path.GetDirectoryName(System.Environment.GetCommandLineArgs(0))
        ' The file name is joined with a literal backslash rather than Path.Combine.
        Dim sHlpFile As String = helpPath & "\Rules.chm"

        ' ShowHelp is called without first checking that Rules.chm exists.
        Help.ShowHelp(Me, sHlpFile)
    End Sub

End Class
End Namespace
