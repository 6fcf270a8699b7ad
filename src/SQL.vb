' Stores and reloads a board game's saved state in a SQLite database through the shared connection
' Connect, copying rows to and from module-level arrays (PlayerSequence, Pawns, MoveHistory,
' KilledPawns, KillSteps, SaveGameArray) and the Restoregame list. To save a game, a caller takes
' a new ID from GME_SEQ1_NEXTVAL and passes it to WriteToSaveGames and to the Write* methods,
' which store it as ID or GME_ID; doRollBack deletes the SaveGames row again. Loading runs
' caller-supplied SELECT text through the Get_* methods, which map columns by name and turn stored
' control names back into PictureBoxes on MainFrm. Failures inside each Try are shown in a message
' box rather than thrown, so callers see them only as False, -1 or an empty string.
Imports System.Data.SQLite

Namespace Alquerque
''' <summary>
''' Every method works through the one Connect object and opens it when it is closed. Several
''' methods close it afterwards, and some close and reopen it before starting.
''' </summary>
Module SQL

    ''' <summary>
    ''' Fills Restoregame.lv with one row per saved game, newest ID first. It then selects the top
    ''' row, copies its values into the detail text boxes and enables the restore button. If the
    ''' table is empty, the list is left empty and the boxes and button are not touched.
    ''' </summary>
    Public Sub Vul_lv()
        ' ID and TIMESTAMP are cast to text because they are read with GetString. Ordering by id
        ' DESC puts the latest save at index 0, which is the row selected automatically below.
        Dim sqlstr As String = "select cast(ID as text), cast(TIMESTAMP as text), DESCRIPTION " +
                                "from SaveGames order by id DESC"
        Try
            'clear listview
            Restoregame.lv.Items.Clear()
            ' A connection left open by an earlier call is reused as it is.
            If Connect.State = ConnectionState.Closed Then Connect.Open()
            Dim cmd As SQLiteCommand = Connect.CreateCommand
            cmd.CommandText = sqlstr
            Dim dr As SQLiteDataReader
            Dim IDrst, Timestamprst, Descriptionrst As String
            dr = cmd.ExecuteReader()
            While dr.Read()
                Dim myLVI As New ListViewItem
                IDrst = dr.GetString(0)
                Timestamprst = dr.GetString(1)
                Descriptionrst = dr.GetString(2)
                ' The ID becomes the item text and the timestamp and description become subitems 1
                ' and 2, which are the indexes read back below.
                myLVI.Text = IDrst
                With myLVI
                    .SubItems.Add(Timestamprst)
                    .SubItems.Add(Descriptionrst)
                End With

                Restoregame.lv.Items.Add(myLVI)
            End While
            cmd.Dispose()
            dr.Close()
            dr.Dispose()

            ' This runs only when at least one row was read, so Items(0) exists.
            If Restoregame.lv.Items.Count >= 1 Then
                Dim myLVI2 As New ListViewItem
                Restoregame.lv.Items(0).Selected = True
                myLVI2 = Restoregame.lv.Items(0)

                Restoregame.txt_game_id.Text = myLVI2.Text
                Restoregame.txt_date.Text = myLVI2.SubItems(1).Text
                Restoregame.txt_description.Text =
                    CompactString(myLVI2.SubItems(2).Text,
                                                       200,
                                                       Restoregame.txt_description.Font,
                                                       TextFormatFlags.PathEllipsis)
                ' The caption carries the selected ID, so ID 7 gives "Restore Game 7".
                Restoregame.btn_restore.Text = "Restore Game " + Restoregame.txt_game_id.Text
                Restoregame.btn_restore.Enabled = True

            End If
        Catch ex As Exception
            ' Logging depends on Debugrun, but the message box appears in either case.
            If Debugrun Then WriteLog("[Vul_lv] error: " + ex.Message)
            MsgBox("[Vul_lv] error: " + ex.Message)
        End Try
    End Sub

    Public Function RemoveSaveGame(SQLCmd As String, ID As Integer) As Boolean
        Dim RemoveSaveGameSucces As Boolean = False
        Try
            ' Closing and then opening means each call starts on a freshly opened connection.
            If Connect.State = ConnectionState.Open Then Connect.Close()
            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim cmd As SQLiteCommand = Connect.CreateCommand
            cmd.CommandText = SQLCmd
            cmd.Parameters.AddWithValue("@ID", ID)

            cmd.ExecuteNonQuery()
            cmd.Dispose()
            RemoveSaveGameSucces = True
        Catch ex As Exception
            If Debugrun Then WriteLog("[RemoveSaveGame] error: " + ex.Message)
            MsgBox("[RemoveSaveGame] error: " + ex.Message, MsgBoxStyle.Exclamation, "Alquerque says:")
        Finally
            ' Assigning the function name in Finally sets the result on both the success and the
            ' failure path.
            RemoveSaveGame = RemoveSaveGameSucces
        End Try
    End Function

    ''' <summary>
    ''' Runs the text exactly as given, with no parameters. True means only that no exception
    ''' occurred, not that any row changed.
    ''' </summary>
    Public Function ExecuteSQL(SQLCmd As String) As Boolean
        Dim ExecuteSQLSucces As Boolean = False
        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim cmd As SQLiteCommand = Connect.CreateCommand
            cmd.CommandText = SQLCmd

            cmd.ExecuteNonQuery()
            cmd.Dispose()
            ExecuteSQLSucces = True
        Catch ex As Exception
            If Debugrun Then WriteLog("[ExecuteSQL] error: " + ex.Message)
            MsgBox("[ExecuteSQL] error: " + ex.Message, MsgBoxStyle.Exclamation, "The Game says:")
        Finally
            ExecuteSQL = ExecuteSQLSucces
        End Try

    End Function

    ''' <summary>
    ''' Copies each returned row into the PlayerSequence slot given by its INX column. The query
    ''' must return INX, MyAlias, myTypeOfPlayer, myColor and DobbelstenenTotaal. It returns True
    ''' only if at least one row had a non-null first column. An INX outside the array throws, and
    ''' slots filled before that row keep their new values.
    ''' </summary>
    Public Function Get_player(MySQL As String) As Boolean

        Dim Succes As Boolean = False
        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()
            Dim temp As Integer
            Dim cmd As SQLiteCommand = Connect.CreateCommand
            cmd.CommandText = MySQL
            Dim dr As SQLiteDataReader = cmd.ExecuteReader
            While dr.Read()
                ' Once Read has returned True this check passes, so the filter that matters is the
                ' null test on the first column.
                If dr.HasRows Then
                    If Not IsDBNull(dr(0)) Then
                        Succes = True
                        temp = dr.GetInt32(dr.GetOrdinal("INX"))

                        PlayerSequence(temp).myAlias = dr.GetString(dr.GetOrdinal("MyAlias"))
                        PlayerSequence(temp).myTypeOfPlayer = dr.GetString(dr.GetOrdinal("myTypeOfPlayer"))
                        PlayerSequence(temp).myColor = dr.GetString(dr.GetOrdinal("myColor"))
                        PlayerSequence(temp).DobbelstenenTotaal = dr.GetInt32(dr.GetOrdinal("DobbelstenenTotaal"))
                    End If
                End If
            End While
            cmd.Dispose()
            dr.Close()
            dr.Dispose()

        Catch ex As Exception
            Succes = False
            If Debugrun Then WriteLog("[Get_player] error  " + ex.Message)
            MsgBox("[Get_player] error " + ex.Message, MsgBoxStyle.Exclamation, "The Game says:")
        End Try
        Get_player = Succes
    End Function

    ''' <summary>
    ''' Reads only the first row of the query into SaveGameArray(0) and returns that element,
    ''' reporting success through the ByRef Succes. With no row, or a null first column, Succes
    ''' becomes False and the element keeps whatever it held before.
    ''' </summary>
    Public Function Get_SaveGames(MySQL As String, ByRef Succes As Boolean) As SavegamesRecord

        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()
            Dim cmd As SQLiteCommand = Connect.CreateCommand
            cmd.CommandText = MySQL
            Dim dr As SQLiteDataReader = cmd.ExecuteReader
            ' Only one Read is made, so any further rows are ignored.
            dr.Read()

            If dr.HasRows Then
                If Not IsDBNull(dr(0)) Then
                    Succes = True
                    SaveGameArray(0).ID = dr.GetInt32(dr.GetOrdinal("ID"))
                    SaveGameArray(0).GAMESTAGE = dr.GetString(dr.GetOrdinal("GAMESTAGE"))
                    SaveGameArray(0).CURRENT_PLAYER = dr.GetInt32(dr.GetOrdinal("CURRENT_PLAYER"))
                    SaveGameArray(0).TXT_INFO = dr.GetString(dr.GetOrdinal("TXT_INFO"))
                    SaveGameArray(0).DESCRIPTION = dr.GetString(dr.GetOrdinal("DESCRIPTION"))
                Else
                    Succes = False
                End If
            Else
                Succes = False
            End If

            cmd.Dispose()
            dr.Close()
            dr.Dispose()

        Catch ex As Exception
            Succes = False
            If Debugrun Then WriteLog("[Get_SaveGames] error: " + ex.Message)
            MsgBox("[Get_SaveGames] error: " + ex.Message, MsgBoxStyle.Exclamation, "The Game says:")
        End Try
        Return SaveGameArray(0)
    End Function

    ''' <summary>
    ''' Inserts one KilledPawns row per array element, using the element index as RecNum and ID as
    ''' GME_ID, and storing the killing field as its control name. If KilledPawns is Nothing,
    ''' reading .Length throws and the function returns False.
    ''' </summary>
    Public Function WriteKilledPawns(ByRef ID As Integer) As Boolean
        Dim WriteKilledPawnsSucces As Boolean = False
        ' Declared outside the Try so the Catch dump can print the last statement attempted.
        Dim CommandText As String = ""   'used at debug dump
        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()
            Dim cmd As SQLiteCommand = Connect.CreateCommand

            Dim SQLStatement As String
            Dim inssql As String =
                "insert into KilledPawns (RecNum , MoveInx , GME_ID ,PawnInx ,KillingField) VALUES ("

            Dim sqlend As String


            For Idx As Integer = 0 To KilledPawns.Length - 1

                Dim Source As String = MoveHistory(KilledPawns(Idx).MoveInx).Source.Name
                Dim Destination As String = MoveHistory(KilledPawns(Idx).MoveInx).Destination.Name

                ' For example, Idx 2, MoveInx 5, ID 12 and PawnInx 3 produce
                ' "2,5,12,3,@KillingField);".
                sqlend = CStr(Idx) + "," +
                    CStr(KilledPawns(Idx).MoveInx) + "," +
                    CStr(ID) + "," +
                    CStr(KilledPawns(Idx).PawnInx) + "," +
                    "@KillingField);"


                SQLStatement = inssql + sqlend
                CommandText = SQLStatement


                cmd.CommandText = SQLStatement
                ' The same command object is reused on every pass, so clearing the parameters
                ' leaves only the current row's value bound.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@KillingField", KilledPawns(Idx).KillingField.Name)

                ' Rows are inserted one statement at a time. If one fails, the rows already
                ' inserted for this ID stay in the table and the function returns False.
                cmd.ExecuteNonQuery()

            Next

            cmd.Dispose()
            WriteKilledPawnsSucces = True
        Catch ex As Exception
            If Debugrun Then WriteLog("------ERROR DUMP------")
            If Debugrun Then WriteLog("[WriteKilledPawns] Error")
            If Debugrun Then WriteLog("SQL-statement: " + CommandText)
            If Debugrun Then WriteLog(GetErrorLineNumber(ex))
            If Debugrun Then WriteLog(ex.Message)
            If Debugrun Then WriteLog(ex.StackTrace)
            If Debugrun Then WriteLog("----------------------")
            MsgBox("[WriteKilledPawns] Error (check dump) : " + ex.Message)
        Finally
            WriteKilledPawns = WriteKilledPawnsSucces
        End Try
    End Function

    ''' <summary>
    ''' Deletes the SaveGames row whose ID is in SaveGame.txt_game_id. This statement does not touch
    ''' the Player, Pawns, MoveHistory or KilledPawns rows for that GME_ID. The CInt conversion sits
    ''' before the Try, so non-numeric text throws to the caller.
    ''' </summary>
    Public Sub doRollBack()
        Dim ID As Integer = CInt(SaveGame.txt_game_id.Text)
        Try
            '
            ' Remove saved game 
            '
            If Connect.State = ConnectionState.Open Then Connect.Close()
            If Connect.State = ConnectionState.Closed Then Connect.Open()
            Dim cmd As SQLiteCommand = Connect.CreateCommand
            ' For example, ID 12 gives "delete from SaveGames where ID =12".
            Dim DeleteSavegameSQL As String = "delete from SaveGames where ID =" + CStr(ID)
            cmd.CommandText = DeleteSavegameSQL
            cmd.ExecuteNonQuery()
            cmd.Dispose()

        Catch ex As Exception
            MsgBox("[doRollBack] error " + ex.Message, MsgBoxStyle.Exclamation, "The Game says:")
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one MoveHistory row per array element, with RecNum set to the index and GME_ID set
    ''' to ID. Source and Destination are stored as control names, so both must be set on every
    ''' element or the Name access throws and the function returns False.
    ''' </summary>
    Public Function WriteMovesHistory(ByRef ID As Integer) As Boolean
        Dim WriteMovesHistorySucces As Boolean = False
        Dim Source As String = ""
        Dim Destination As String = ""

        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()
            Dim cmd As SQLiteCommand = Connect.CreateCommand

            Dim CommandText As String
            Dim inssql As String =
                "insert into MoveHistory (RecNum , GME_ID , PlayerInx ,MoveNumber ,PawnInx, Source, Destination, KillCount) VALUES ("

            Dim sqlend As String


            For Idx As Integer = 0 To MoveHistory.Length - 1

                Source = MoveHistory(Idx).Source.Name
                Destination = MoveHistory(Idx).Destination.Name

                ' For example, Idx 0, ID 12, PlayerInx 1, MoveNumber 1, PawnInx 4 and KillCount 0
                ' give "0,12,1,1,4,@Source,@Destination,0);".
                sqlend = CStr(Idx) + "," +
                    CStr(ID) + "," +
                    CStr(MoveHistory(Idx).PlayerInx) + "," +
                    CStr(MoveHistory(Idx).MoveNumber) + "," +
                    CStr(MoveHistory(Idx).PawnInx) + "," +
                    "@Source," +
                    "@Destination," +
                    CStr(MoveHistory(Idx).KillCount) +
                    ");"

                CommandText = inssql + sqlend

                ' The logged text shows the placeholders, not the bound cell names.
                If Debugrun Then WriteLog(CommandText)

                cmd.CommandText = CommandText
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@Source", Source)
                cmd.Parameters.AddWithValue("@Destination", Destination)

                cmd.ExecuteNonQuery()

            Next

            cmd.Dispose()
            WriteMovesHistorySucces = True


        Catch ex As Exception
            MsgBox("[WriteMovesHistory] error: " + ex.Message, MsgBoxStyle.Exclamation, "The Game says:")
        Finally
            WriteMovesHistory = WriteMovesHistorySucces
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds MoveHistory from the query, placing each row at its RecNum index and resizing the
    ''' array so that index is its upper bound. Rows should arrive in ascending RecNum. A lower
    ''' RecNum after a higher one shrinks the array and drops the entries above it. A gap leaves
    ''' default elements.
    ''' </summary>
    Public Function Get_MoveHistory(MySQL As Object) As Boolean

        Dim Succes As Boolean = False
        Dim Inx As Integer
        Dim SourcePictureBox As PictureBox = Nothing
        Dim DestinationPictureBox As PictureBox = Nothing
        Dim Source As String = ""
        Dim Destination As String = ""

        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim cmd1 As SQLiteCommand = Connect.CreateCommand
            cmd1.CommandText = CStr(MySQL)

            'clear if not empty
            If Not MoveHistory Is Nothing Then MoveHistory = Nothing

            Dim dr1 As SQLiteDataReader = cmd1.ExecuteReader()

            While dr1.Read()
                If dr1.HasRows Then
                    If Not IsDBNull(dr1(0)) Then
                        Succes = True
                        Inx = dr1.GetInt32(dr1.GetOrdinal("RecNum"))

                        'empty?
                        If MoveHistory Is Nothing Then
                            ReDim MoveHistory(Inx)

                        Else
                            'resize array
                            ReDim Preserve MoveHistory(Inx)
                        End If

                        ReDim Preserve MoveHistory(Inx)

                        Source = dr1.GetString(dr1.GetOrdinal("Source"))
                        Destination = dr1.GetString(dr1.GetOrdinal("Destination"))

                        ' Looks up the stored name among MainFrm's direct child controls. TryCast
                        ' gives Nothing when no control has that name or it is not a PictureBox,
                        ' so a move can load with an empty Source or Destination.
                        SourcePictureBox = TryCast(MainFrm.Controls(Source), PictureBox)
                        DestinationPictureBox = TryCast(MainFrm.Controls(Destination), PictureBox)


                        MoveHistory(Inx).RecNum = Inx
                        MoveHistory(Inx).PlayerInx = dr1.GetInt32(dr1.GetOrdinal("PlayerInx"))
                        MoveHistory(Inx).MoveNumber = dr1.GetInt32(dr1.GetOrdinal("MoveNumber"))
                        MoveHistory(Inx).PawnInx = dr1.GetInt32(dr1.GetOrdinal("PawnInx"))
                        MoveHistory(Inx).Source = SourcePictureBox
                        MoveHistory(Inx).Destination = DestinationPictureBox
                        MoveHistory(Inx).KillCount = dr1.GetInt32(dr1.GetOrdinal("Killcount"))

                    End If
                End If
            End While

            cmd1.Dispose()
            dr1.Close()
            dr1.Dispose()
            ' This is set after the loop, so a query that returns no rows still gives True with
            ' MoveHistory left as Nothing.
            Succes = True

        Catch ex As Exception
            Succes = False
            If Debugrun Then WriteLog("[Get_MoveHistory] error: " + ex.Message)
            MsgBox("[Get_MoveHistory] error: " + ex.Message, MsgBoxStyle.Exclamation, "Fox and Geese says:")
        End Try
        Get_MoveHistory = Succes
    End Function

    ''' <summary>
    ''' Rebuilds KilledPawns from the query in the same way as Get_MoveHistory, placing each row at
    ''' its RecNum index. It then sets KilledPawnInx to the last index. Rows should come in
    ''' ascending RecNum for the same reason.
    ''' </summary>
    Public Function Get_KilledPawns(MySQL As Object) As Boolean
        Dim Succes As Boolean = False
        Dim Inx As Integer
        Dim KillingFieldPictureBox As PictureBox = Nothing

        Dim Killingfield As String = ""

        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()
            Dim cmd As SQLiteCommand = Connect.CreateCommand
            cmd.CommandText = CStr(MySQL)

            'clear if not empty
            If Not KilledPawns Is Nothing Then KilledPawns = Nothing

            Dim dr As SQLiteDataReader = cmd.ExecuteReader()

            While dr.Read()
                If dr.HasRows Then
                    If Not IsDBNull(dr(0)) Then
                        Succes = True
                        Inx = dr.GetInt32(dr.GetOrdinal("RecNum"))

                        'empty?
                        If KilledPawns Is Nothing Then
                            ReDim KilledPawns(Inx)
                        Else
                            'resize array
                            ReDim Preserve KilledPawns(Inx)
                        End If

                        ReDim Preserve KilledPawns(Inx)

                        Killingfield = dr.GetString(dr.GetOrdinal("KillingField"))

                        ' An unknown or non-PictureBox name leaves KillingField as Nothing.
                        ' WriteKilledPawns would then fail on that element.
                        KillingFieldPictureBox = TryCast(MainFrm.Controls(Killingfield), PictureBox)

                        KilledPawns(Inx).RecNum = Inx
                        KilledPawns(Inx).MoveInx = dr.GetInt32(dr.GetOrdinal("MoveInx"))
                        KilledPawns(Inx).PawnInx = dr.GetInt32(dr.GetOrdinal("PawnInx"))
                        KilledPawns(Inx).KillingField = KillingFieldPictureBox

                    End If
                End If
            End While
            ' Three rows with RecNum 0 to 2 give length 3 and KilledPawnInx 2. No rows leaves the
            ' array as Nothing and gives -1.
            KilledPawnInx = If(KilledPawns Is Nothing, -1, KilledPawns.Length - 1)
            ' An empty result still returns True.
            Succes = True
            cmd.Dispose()
            dr.Close()
            dr.Dispose()

        Catch ex As Exception
            Succes = False
            If Debugrun Then WriteLog("[Get_KilledPawns] error: " + ex.Message)
            MsgBox("[Get_KilledPawns] error: " + ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
        End Try
        Get_KilledPawns = Succes
    End Function

    ''' <summary>
    ''' Updates existing Pawns slots chosen by each row's INX and never resizes the array, so Pawns
    ''' must already be large enough. Locations are resolved back to PictureBoxes by control name.
    ''' It returns True only if at least one row was read.
    ''' </summary>
    Public Function Get_Pawns(MySQL As Object) As Boolean
        Dim Succes As Boolean = False
        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()
            Dim Inx As Integer
            Dim cmd As SQLiteCommand = Connect.CreateCommand
            cmd.CommandText = CStr(MySQL)
            Dim dr As SQLiteDataReader = cmd.ExecuteReader()

            While dr.Read()
                If dr.HasRows Then
                    If Not IsDBNull(dr(0)) Then
                        Succes = True
                        Inx = dr.GetInt32(dr.GetOrdinal("INX"))

                        Pawns(Inx).MyCurrentLocation = TryCast(MainFrm.Controls(dr.GetString(dr.GetOrdinal("MyCurrentLocation"))), PictureBox)
                        Pawns(Inx).MyStartPosition = TryCast(MainFrm.Controls(dr.GetString(dr.GetOrdinal("MyStartPosition"))), PictureBox)
                        Pawns(Inx).MyColor = dr.GetString(dr.GetOrdinal("MyColour"))
                        ' Reads back the CanMove value that WritePawns writes into the statement
                        ' text.
                        Pawns(Inx).CanMove = dr.GetBoolean(dr.GetOrdinal("CanMove"))
                        Pawns(Inx).Route = dr.GetString(dr.GetOrdinal("Route"))
                        Pawns(Inx).KillSteps = dr.GetString(dr.GetOrdinal("KillSteps"))

                    End If
                End If
            End While

            cmd.Dispose()
            dr.Close()
            dr.Dispose()

        Catch ex As Exception
            Succes = False
            If Debugrun Then WriteLog("[Get_Pawns] error: " + ex.Message)
            MsgBox("[Get_Pawns] error: " + ex.Message, MsgBoxStyle.Exclamation, "Alquerque says:")
        End Try
        Get_Pawns = Succes
    End Function

    ''' <summary>
    ''' Inserts one Pawns row per pawn, with INX set to the array index, which Get_Pawns uses to put
    ''' each row back in the same slot. Every pawn needs both location PictureBoxes set, because
    ''' their Name is read.
    ''' </summary>
    Public Function WritePawns(ByRef ID As Integer) As Boolean

        Dim WritePawnsSucces As Boolean = False
        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()
            Dim CanMoveBool As Boolean
            Dim cmd As SQLiteCommand = Connect.CreateCommand

            Dim inssql As String =
                "insert into Pawns (INX , GME_ID ,MyCurrentLocation ,MyStartposition, MyColour, CanMove, Route, KillSteps ) VALUES ("

            Dim sqlend As String

            For Idx As Integer = 0 To Pawns.Length - 1

                ' The flag goes into the SQL as the text CStr produces, True or False, while the
                ' text fields go in as parameters.
                If Pawns(Idx).CanMove Then
                    CanMoveBool = True
                Else
                    CanMoveBool = False
                End If

                sqlend = CStr(Idx) + "," +
                    CStr(ID) + "," +
                                "@MyCurrentLocation," +
                                "@MyStartPosition," +
                                "@MyColour," +
                               CStr(CanMoveBool) + "," +
                               "@Route," +
                               "@KillSteps);"

                ' The log shows the statement with its placeholders.
                If Debugrun Then WriteLog(inssql + sqlend)
                cmd.CommandText = inssql + sqlend
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@MyCurrentLocation", Pawns(Idx).MyCurrentLocation.Name)
                cmd.Parameters.AddWithValue("@MyStartPosition", Pawns(Idx).MyStartPosition.Name)
                cmd.Parameters.AddWithValue("@MyColour", Pawns(Idx).MyColor)
                cmd.Parameters.AddWithValue("@Route", Pawns(Idx).Route)
                cmd.Parameters.AddWithValue("@KillSteps", Pawns(Idx).KillSteps)

                cmd.ExecuteNonQuery()
            Next

            cmd.Dispose()
            WritePawnsSucces = True
        Catch ex As Exception
            MsgBox("[WritePawns] error: " + ex.Message, MsgBoxStyle.Exclamation, "The Game says:")
        Finally
            WritePawns = WritePawnsSucces
        End Try

    End Function

    ''' <summary>
    ''' Hands out the next game ID using the single-column table GME_SEQ1. It reads the maximum,
    ''' adds 1, inserts the new value and deletes every lower value, so the table keeps one row. If
    ''' the table holds 7, it returns 8 and afterwards holds only 8. An empty table, or a null
    ''' maximum, gives 1. Any failure gives -1, which callers must check before using the value.
    ''' </summary>
    Public Function GME_SEQ1_NEXTVAL() As Integer
        Dim MaxNextvalInDB As Integer = -1
        Dim NextVal As Integer = -1
        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim cmd As SQLiteCommand = Connect.CreateCommand
            cmd.CommandText = "select max(NEXTVAL) from GME_SEQ1"
            Dim dr As SQLiteDataReader
            dr = cmd.ExecuteReader()
            dr.Read()

            If dr.HasRows Then
                If Not IsDBNull(dr(0)) Then
                    MaxNextvalInDB = CInt(dr(0))
                Else
                    MaxNextvalInDB = 0
                End If
            Else
                MaxNextvalInDB = 0
            End If
            NextVal = MaxNextvalInDB + 1
            ' The reader must be closed before the same command runs the insert.
            dr.Close()
            cmd.CommandText = "insert into GME_SEQ1 (NEXTVAL) values (" + CStr(NextVal) + ");"
            cmd.ExecuteNonQuery()
            dr.Close()
            dr.Dispose()

            Connect.Close()
            If Connect.State = ConnectionState.Closed Then Connect.Open()

            ' Removing all older values keeps the next max lookup reading a single row.
            cmd.CommandText = "delete from GME_SEQ1 where NEXTVAL < " + CStr(NextVal) + ";"
            cmd.ExecuteNonQuery()

            cmd.Dispose()

            If Connect.State = ConnectionState.Open Then Connect.Close()
        Catch ex As Exception
            MsgBox("[GME_SEQ1_NEXTVAL] error: " + ex.Message, MsgBoxStyle.Exclamation, "The Game says:")
            ' This returns -1 even if the insert succeeded before the failure.
            NextVal = -1
        End Try
        Return NextVal

    End Function

    ''' <summary>
    ''' Inserts the header row for a save, with the given ID, the current time as text, GameStage,
    ''' CurrentPlayer, the contents of MainFrm.txt_info and Description. This is the table that
    ''' Vul_lv lists and Get_SaveGames reads.
    ''' </summary>
    Public Function WriteToSaveGames(ByRef ID As Integer, ByRef Description As String) As Boolean
        Dim WriteToSaveGameSucces As Boolean = False
        ' The timestamp uses a fixed-width, year-first format, so sorting the text matches sorting
        ' by time.
        Dim ShortDate As String = Now.ToString("yyyy-MM-dd HH:mm:ss")
        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()
            Dim cmd As SQLiteCommand = Connect.CreateCommand


            Dim sql As String

            sql = "insert into SaveGames (ID, TIMESTAMP, GAMESTAGE,CURRENT_PLAYER,TXT_INFO,DESCRIPTION) VALUES (" +
                CStr(ID) + "," +
                "@Timestamp," +
                "@GameStage," +
                CStr(CurrentPlayer) + "," +
                "@TxtInfo," +
                "@Description);"


            If Debugrun Then WriteLog(sql)
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@Timestamp", ShortDate)
            cmd.Parameters.AddWithValue("@GameStage", GameStage)
            cmd.Parameters.AddWithValue("@TxtInfo", MainFrm.txt_info.Text)
            cmd.Parameters.AddWithValue("@Description", Description)

            cmd.ExecuteNonQuery()

            cmd.Dispose()


            WriteToSaveGameSucces = True
        Catch ex As Exception
            MsgBox("[WriteToSaveGames] error: " + ex.Message, MsgBoxStyle.Exclamation, "The Game says:")
        Finally
            WriteToSaveGames = WriteToSaveGameSucces
        End Try
    End Function

    ''' <summary>
    ''' Inserts one Player row per PlayerSequence slot, with INX set to the slot index, which
    ''' Get_player uses to restore each row to the same slot.
    ''' </summary>
    Public Function WritePlayer(ByRef ID As Integer) As Boolean

        Dim WritePlayerSucces As Boolean = False

        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()
            Dim cmd As SQLiteCommand = Connect.CreateCommand

            Dim inssql As String =
                "insert into Player (INX , GME_ID ,myAlias ,myTypeOfPlayer ,myColor ,DobbelstenenTotaal) " +
                " VALUES ("

            Dim sqlend As String


            For Idx As Integer = 0 To PlayerSequence.Length - 1

                ' For example, Idx 1, ID 12 and DobbelstenenTotaal 9 give
                ' "1,12,@myAlias,@myTypeOfPlayer,@myColor,9);".
                sqlend = CStr(Idx) + "," +
               CStr(ID) + "," +
               "@myAlias," +
               "@myTypeOfPlayer," +
               "@myColor," +
               CStr(PlayerSequence(Idx).DobbelstenenTotaal) + ");"

                cmd.CommandText = inssql + sqlend
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@myAlias", PlayerSequence(Idx).myAlias)
                cmd.Parameters.AddWithValue("@myTypeOfPlayer", PlayerSequence(Idx).myTypeOfPlayer)
                cmd.Parameters.AddWithValue("@myColor", PlayerSequence(Idx).myColor)

                cmd.ExecuteNonQuery()

            Next




            cmd.Dispose()
            WritePlayerSucces = True
        Catch ex As Exception
            MsgBox("[WritePlayer] error: " + ex.Message, MsgBoxStyle.Exclamation, "The Game says:")
        Finally
            WritePlayer = WritePlayerSucces
        End Try

    End Function

    ''' <summary>
    ''' Loads every KillSteps row for one cell, ordered by Inx, and appends each to the KillSteps
    ''' array. The array is cleared before the Try, so it stays Nothing when no rows are found or an
    ''' error occurs. It returns True only if at least one row was read.
    ''' </summary>
    Public Function Get_KillSteps(Cell As String) As Boolean
        Dim Succes As Boolean = False


        Dim Inx As Integer = -1

        Dim KillStepsRetrievalSQL As String = "select * from KillSteps where Cell = @Cell order by Inx"

        'remove contents if not empty
        If Not KillSteps Is Nothing Then KillSteps = Nothing

        Try
            'Establish a connection on the DB

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim RetrieveCmd As SQLiteCommand = Connect.CreateCommand
            RetrieveCmd.CommandText = KillStepsRetrievalSQL
            ' The cell name is bound as a parameter, not placed in the query text.
            RetrieveCmd.Parameters.AddWithValue("@Cell", Cell)
            Dim dr As SQLiteDataReader = RetrieveCmd.ExecuteReader()


            While dr.Read()
                If dr.HasRows Then
                    If IsDBNull(dr(0)) = False Then
                        Succes = True

                        'is variabele filled?
                        If KillSteps Is Nothing Then
                            ReDim KillSteps(0)
                            Inx = 0
                        Else
                            ' Appending: with 2 entries, Inx becomes 2 and ReDim Preserve grows
                            ' the array to 3 elements.
                            Inx = KillSteps.Length
                            ReDim Preserve KillSteps(Inx)
                        End If

                        KillSteps(Inx).Cell = dr.GetString(dr.GetOrdinal("Cell"))
                        ' The table's Step column is stored in the Step1 field.
                        KillSteps(Inx).Step1 = dr.GetString(dr.GetOrdinal("Step"))
                        KillSteps(Inx).Destination = dr.GetString(dr.GetOrdinal("Destination"))
                    End If
                End If
            End While

            RetrieveCmd.Dispose()
            RetrieveCmd = Nothing

            dr.Close()
            dr.Dispose()
            dr = Nothing
            ' The connection is closed here, so the next method opens it again.
            Connect.Close()

        Catch ex As Exception
            Succes = False
            If Debugrun Then WriteLog("[Get_KillSteps] error: " + ex.Message)
            MsgBox("[Get_KillSteps] error: " + ex.Message, MsgBoxStyle.Exclamation, "Fox and Geese says:")
        End Try
        Get_KillSteps = Succes

    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text. It returns an empty string when there are
    ''' no rows, the value is NULL or an error occurs. The connection is closed before and after the
    ''' query.
    ''' </summary>
    Public Function Get_String(MySQL As String) As String
        Dim Temp As String = ""
        If Debugrun Then WriteLog("[Get_String] start")
        Try
            Connect.Close()
            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim cmd As SQLiteCommand = Connect.CreateCommand
            cmd.CommandText = MySQL
            Dim dr As SQLiteDataReader = cmd.ExecuteReader()

            dr.Read()

            If dr.HasRows Then

                ' CStr also converts non-text values, so an integer 5 is returned as "5".
                If Not IsDBNull(dr(0)) Then Temp = CStr(dr(0)) Else Temp = ""
            Else
                Temp = ""
            End If

            cmd.Dispose()
            dr.Close()
            dr.Dispose()
            dr = Nothing
            Connect.Close()
        Catch ex As Exception
            MsgBox("[Get_String] error " + ex.Message, MsgBoxStyle.Exclamation, "SQL says:")
            Temp = ""
        Finally
            If Debugrun Then WriteLog("[Get_String] einde")
            ' Set in Finally, so the result is returned on both the success and the error path.
            Get_String = Temp
        End Try
    End Function


End Module
End Namespace
