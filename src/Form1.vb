''' <summary>
''' Sorts the files of a chosen folder into target folders by key. The folder's paths are read into
''' curArrayOfFileNames and shown one of three ways: one at a time through three stacked picture
''' boxes that preload the neighbouring files, as a grid of boxes showing a page of files, or
''' through a media control. ReadFileOrReState is the redraw that most navigation, deletion,
''' resizing and view changes go through, and ReadFileOrReStateInFor does the per-file step.
''' Deletes, moves and copies are queued by AddFILEIOActionInArrayForThread, which updates the list
''' at once, and are carried out by ActWithFiles. MoveOrCopyAction settles name clashes and fills
''' the history that UndoLastAction reverses.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Grid size saved by mouseUsePB when a grid cell is opened in single view. LikeMiddle restores
    ''' it, and while either value is still 0 it falls back to a 5x3 grid instead.
    ''' </summary>
    Private numberOf_X_lastDimViewChange As Integer
    Private numberOf_Y_lastDimViewChange As Integer
    ''' <summary>
    ''' Pattern given to FileSystem.GetFiles on every folder read. Button7 and Enter in FileMaskText
    ''' replace it. It is always saved at closing, but it is restored at load only when the program
    ''' starts without a command-line path.
    ''' </summary>
    Private curFilesMask As String = "*.*"
    ''' <summary>
    ''' Number of checked grid cells, kept up by CheckPicsBox and the Ctrl+A/Ctrl+D toggling. It
    ''' feeds only the status text and is set back to 0 whenever a grid page is redrawn or its
    ''' checked cells are deleted.
    ''' </summary>
    Private countOfCheckedPics As Integer = 0
    ''' <summary>
    ''' List index of the grid page start at the moment a cell was opened in single view. LikeMiddle
    ''' returns to it and treats 0 as "nothing saved". ReadFileOrReState forgets it on any call
    ''' through its single-file path other than mode 99, folder reads included.
    ''' </summary>
    Private numberWasFirstOnLastViewChange As Integer = 0
    ''' <summary>
    ''' Index and path of the file the last ReadFileOrReStateInFor call displayed. The grid loop
    ''' copies them into each cell's saved number and name, and compares the number to find where
    ''' the run of files has come round the list.
    ''' </summary>
    Private numberOfPictureOfLastRead As Integer
    Private fileNameOfPictureOfLastRead As String
    ''' <summary>
    ''' Which of the three stacked single-view boxes (1, 2 or 3) is on top. The other two are filled
    ''' by imageCashingThreadTask with the next and previous files.
    ''' </summary>
    Private curPictureBoxView As Integer = 1
    ''' <summary>
    ''' Per-box state for the three stacked boxes. Each has a ready flag, set only after a
    ''' successful preload, and the path it holds. The path is used to reuse a preloaded box and to
    ''' release a box before its file is deleted or moved.
    ''' </summary>
    Private flagPictureBox1Ready As Boolean = False
    Private flagPictureBox2Ready As Boolean = False
    Private flagPictureBox3Ready As Boolean = False
    Private fileNameOfPictureBox1 As String = ""
    Private fileNameOfPictureBox2 As String = ""
    Private fileNameOfPictureBox3 As String = ""
    ''' <summary>
    ''' Grid cells and their state, indexed column by column as x * rows + y. A cell's saved path is
    ''' empty when it shows nothing, and its saved number is the list index it displayed. The arrays
    ''' hold 301 cells.
    ''' </summary>
    Private picBoxes(0 To 300) As PictureBox
    Private picBoxesIsChecked(0 To 300) As Boolean
    Private picBoxesSavedNumber(0 To 300) As Integer
    Private picBoxesSavedFileName(0 To 300) As String
    Private coloRed As Color = Color.Red
    ''' <summary>
    ''' Folder being sorted. It comes from the command line, from the saved ImageFolder setting or
    ''' from Button1's dialog.
    ''' </summary>
    Private folderOfFiles As String = ""
    ''' <summary>
    ''' Consecutive decode failures counted by FindImageWhatSupported; any success sets it back to
    ''' 0.
    ''' </summary>
    Private countOfSkipedUnsupportedFiles As Integer
    Private filesInFolderCollection As ObjectModel.ReadOnlyCollection(Of String)
    ''' <summary>
    ''' Index into curArrayOfFileNames of the current file in single view, or of the first cell of
    ''' the page in grid view.
    ''' </summary>
    Private curFileNumber As Integer = 0
    ''' <summary>
    ''' Number of valid entries at the start of curArrayOfFileNames. The wrap and clamp rules
    ''' throughout use countOfFiles - 1 as the last index.
    ''' </summary>
    Private countOfFiles As Integer
    Private curFileName As String = ""
    ''' <summary>
    ''' Source and target paths of the moves or copies made by the latest digit-key press, kept for
    ''' UndoLastAction. actOnKeyMoveOrCopy sets the count to 0 at each press, so an undo covers one
    ''' batch only.
    ''' </summary>
    Private historyFromFileName(0 To 300) As String
    Private historyTargetFileName(0 To 300) As String
    Private historyCountOfActions As Integer
    ''' <summary>
    ''' Set by each MoveOrCopyAction call that queues a file, so the last file of a batch decides
    ''' the undo. True moves the files back; False deletes the copies.
    ''' </summary>
    Private flagOfFilesIsMovedNotCopyed As Boolean
    Private flagOfPictureModeNotVideo As Boolean = True

    ''' <summary>
    ''' File list buffer with room for 9,999,999 paths. A folder read copies its names to the front.
    ''' Queued deletes and moves, and copies when flagToExcludeCopyedFiles is on, replace the buffer
    ''' with a new array one entry shorter; undo replaces it with one entry longer. A folder with
    ''' more files than the buffer holds makes CopyTo throw, which is reported as ERR1.
    ''' </summary>
    Private curArrayOfFileNames(0 To 9999998) As String
    ''' <summary>
    ''' Read from the saved settings. The first Activated event after load opens the targets table
    ''' when it is set, then clears it so later activations do not reopen the table.
    ''' </summary>
    Private flagOfFormOfTableAndSettingsAreOpened As Boolean
    ''' <summary>
    ''' Grid columns and rows, and each cell's size in pixels. The cell size is computed from
    ''' Panel2's size whenever a redraw is called with resizeToo.
    ''' </summary>
    Private countOfPicBoxsAt_Y_dim As Integer
    Private countOfPicBoxsAt_X_dim As Integer
    Private picBoxsWidth As Double
    Private picBoxsHeight As Integer
    ''' <summary>
    ''' Single-view size mode from 0 to 4, which ChangeSizeMode maps to Zoom, AutoSize, CenterImage,
    ''' Normal and StretchImage.
    ''' </summary>
    Private curSizeMode As Integer
    ''' <summary>
    ''' Thread that hands the neighbour preloading to the UI thread. A new one replaces it each time
    ''' preloading runs.
    ''' </summary>
    Private treadOfImagesCashing As System.Threading.Thread
    Private threadOfFileActions As Threading.Thread
    ''' <summary>
    ''' Queue of file actions shared with ActWithFiles. arrayOfFileActions is a ring of 10,000 rows
    ''' whose columns hold the source path, the action code and the target path. New rows go in at
    ''' countOfFilesReadyForThreadAction and ActWithFiles reads at curPositionInArrayForThread. Both
    ''' positions wrap from 9999 to 0, and the queue is drained when they are equal.
    ''' </summary>
    Private countOfFilesReadyForThreadAction As Integer = 0
    Private curPositionInArrayForThread As Integer = 0
    ''' <summary>
    ''' Set by each enqueue and cleared by ActWithFiles once its read position has caught up with
    ''' the write position. Callers test it before starting the queue.
    ''' </summary>
    Private flagFilesForThreadActAreAdded As Boolean = False
    Private arrayOfFileActions(0 To 9999, 0 To 3) As String
    ''' <summary>
    ''' List index that the neighbour preloading is centred on, copied from curFileNumber just
    ''' before each preload.
    ''' </summary>
    Private curFileNumberInCash As Integer = 0
    ''' <summary>
    ''' Images decoded by the preloading and shown in PictureBox1 to 3. imageForPictureBox1 also
    ''' holds the test decode made while PictureBox1 loads a file in single view.
    ''' </summary>
    Private imageForPictureBox1 As Image
    Private imageForPictureBox2 As Image
    Private imageForPictureBox3 As Image
    ''' <summary>
    ''' Non-zero while Ctrl (Keys.ControlKey) or Shift (Keys.ShiftKey) is held.
    ''' </summary>
    Private Function GetAsyncKeyState(ByVal vKey As Keys) As Integer
        ' Masking Control.ModifierKeys with Keys.Shift or Keys.Control gives that flag's value
        ' while the key is down and 0 otherwise, and callers use the Integer as a Boolean. Any
        ' vKey other than Keys.ShiftKey tests Ctrl.
        Return Control.ModifierKeys And If(vKey = Keys.ShiftKey, Keys.Shift, Keys.Control)
    End Function


    ''' <summary>
    ''' Preloads the files on both sides of curFileNumberInCash into the two boxes that are not on
    ''' top. With box 1 on top, box 2 gets the next file and box 3 the previous one. With box 2 on
    ''' top, box 3 gets next and box 1 previous; with box 3 on top, box 2 gets next and box 1
    ''' previous. So stepping forward from box 1 finds the next file ready in box 2, and stepping
    ''' back finds the previous one in box 3.
    ''' </summary>
    Private Sub imageCashingThreadTask()
        If curPictureBoxView = 1 Then
            LoadImageIntoCashe(curFileNumberInCash + 1, PictureBox2, flagPictureBox2Ready, fileNameOfPictureBox2, imageForPictureBox2)
            LoadImageIntoCashe(curFileNumberInCash - 1, PictureBox3, flagPictureBox3Ready, fileNameOfPictureBox3, imageForPictureBox3)
        ElseIf curPictureBoxView = 2 Then
            LoadImageIntoCashe(curFileNumberInCash + 1, PictureBox3, flagPictureBox3Ready, fileNameOfPictureBox3, imageForPictureBox3)
            LoadImageIntoCashe(curFileNumberInCash - 1, PictureBox1, flagPictureBox1Ready, fileNameOfPictureBox1, imageForPictureBox1)
        Else
            LoadImageIntoCashe(curFileNumberInCash + 1, PictureBox2, flagPictureBox2Ready, fileNameOfPictureBox2, imageForPictureBox2)
            LoadImageIntoCashe(curFileNumberInCash - 1, PictureBox1, flagPictureBox1Ready, fileNameOfPictureBox1, imageForPictureBox1)
        End If
    End Sub

    ''' <summary>
    ''' The parameters are untyped, so the ByRef flag, name and image arguments change the caller's
    ''' fields for that box directly. The index wraps at both ends before the lookup: with 5 files,
    ''' a next of 5 becomes 0 and a previous of -1 becomes 4.
    ''' </summary>
    Private Sub LoadImageIntoCashe(ByVal curFileNumberHere, ByRef curPictureBox, ByRef thisReadyFlag, ByRef thisPictureFileName, ByRef imageOfPictureBox)

        If curFileNumberHere > countOfFiles - 1 Then
            curFileNumberHere = 0
        End If
        If curFileNumberHere < 0 Then
            curFileNumberHere = countOfFiles - 1
        End If

        Dim curFileName As String
        curFileName = curArrayOfFileNames(curFileNumberHere)
        ' A box that already holds this file is not reloaded, and keeps its ready flag. Paths
        ' containing ".GIF" anywhere, in any letter case, are never preloaded.
        If Not curFileName = thisPictureFileName And InStr(UCase(curFileName), ".GIF", CompareMethod.Text) = 0 Then
            ' The ready flag is cleared first and set again only after a successful load, so a
            ' failed load leaves it False. The display code then falls back to loading PictureBox1
            ' itself.
            thisReadyFlag = False
            Dim streamForRead As System.IO.FileStream = Nothing
            Try
                ' Both the image the box shows and the previous decode for this box are disposed
                ' before reading, so the old picture is released before the new file is opened.
                If Not curPictureBox.image Is Nothing Then
                    curPictureBox.image.dispose()
                    curPictureBox.image = Nothing

                End If
                If Not imageOfPictureBox Is Nothing Then
                    imageOfPictureBox.Dispose()
                    imageOfPictureBox = Nothing
                End If
                My.Application.Log.WriteEntry(" fromFileStream: " + curFileName + " in " + curPictureBox.ToString)
                ' The file is opened read-only with FileShare.Read, so other readers of the same
                ' file are not blocked while it is decoded.
                streamForRead = New System.IO.FileStream(curFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                imageOfPictureBox = Image.FromStream(streamForRead)
                ' Only a non-Nothing decode updates the box, its ready flag and its recorded path.
                ' Otherwise thisPictureFileName keeps the old path, so the next call tries this
                ' file again instead of treating it as loaded.
                If Not imageOfPictureBox Is Nothing Then
                    curPictureBox.image = imageOfPictureBox
                    thisReadyFlag = True
                    thisPictureFileName = curFileName
                End If

            Catch ex As Exception
            Finally
                ' The stream is closed here whether decoding worked or threw. Decode and I/O
                ' errors are swallowed above, which leaves the box empty because its image was
                ' already removed.
                If Not streamForRead Is Nothing Then
                    streamForRead.Dispose()
                    streamForRead = Nothing
                End If
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Opens the targets table: Form2 normally, Form4 when numFormInSmallMode is set. This is the
    ''' same choice that the F2 key and the first activation make.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Not numFormInSmallMode Then
            Form2.Show()
        Else
            Form4.Show()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim selectFolderToSortDialog1 As New FolderBrowserDialog
        ' The dialog starts at the folder now in use.
        selectFolderToSortDialog1.SelectedPath = folderOfFiles

        If lngRus Then
            selectFolderToSortDialog1.Description = "Выберите папку с несортированными файлами.."
        Else
            selectFolderToSortDialog1.Description = "Set folder of unsorted files.."
        End If
        ' Form2's TopMost is turned off while the dialog is open and restored afterwards, whether
        ' the dialog is confirmed or cancelled.
        Dim flagTopOfForm2 As Boolean = False
        If Form2.Visible And Form2.TopMost Then
            Form2.TopMost = False
            flagTopOfForm2 = True
        End If

        If selectFolderToSortDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            folderOfFiles = selectFolderToSortDialog1.SelectedPath
            TextBox1.Text = folderOfFiles

            ' The new folder is read with refreshOnly, so only the list is loaded. Mode 99 then
            ' shows file 0 in whichever view is active.
            curFileNumber = 0
            ReadFileOrReState(0, False, True)
            ReadFileOrReState(99)
            If lngRus Then
                StatusL.Text = "Выбрана папка " + folderOfFiles
            Else
                StatusL.Text = "Folder selected " + folderOfFiles
            End If
            ' Color.Empty returns the label to its default background colour.
            StatusL.BackColor = Color.Empty
        End If
        Form2.TopMost = flagTopOfForm2
    End Sub

    ''' <summary>
    ''' Returns a new array one slot longer than arr; arr itself is not changed. The entries before
    ''' index are copied unchanged, newOne goes at index and the following entries are copied one
    ''' slot further on. Undo uses it to put a path back at curFileNumber.
    ''' </summary>
    Public Function AddFileInArray(ByVal arr As String(), ByVal newOne As String, ByVal index As Integer) As String()
        Dim UB As Integer = arr.GetUpperBound(0)
        Dim LB As Integer = arr.GetLowerBound(0)
        Dim len As Integer = UB - LB
        Dim bigArr(0 To len + 1) As String
        Array.Copy(arr, 0, bigArr, 0, index)
        bigArr(index) = newOne
        Array.Copy(arr, index, bigArr, index + 1, UB - index - 1)
        Return bigArr
    End Function
    ''' <summary>
    ''' Returns a new array one slot shorter than arr, without the entry at index. Entries before it
    ''' keep their places and the rest move down by one. Example: ("a","b","c","d") with index 1
    ''' gives ("a","c","d"). An index of -1 makes Array.Copy throw.
    ''' </summary>
    Public Function RemoveFileInArray(Of T)(ByVal arr As T(), ByVal index As Integer) As T()
        Dim UB As Integer = arr.GetUpperBound(0)
        Dim LB As Integer = arr.GetLowerBound(0)
        Dim len As Integer = UB - LB
        Dim miniArr(0 To len - 1) As T
        Array.Copy(arr, 0, miniArr, 0, index)
        Array.Copy(arr, index + 1, miniArr, index, UB - index)
        Return miniArr
    End Function

    ''' <summary>
    ''' Empties only the box on top and disposes its decoded image. Its ready flag is cleared, so
    ''' the preload reuse in ReadFileOrReStateInFor will not pick that box. When the box has no
    ''' image, nothing changes, including the flag.
    ''' </summary>
    Private Sub killPicture()
        If curPictureBoxView = 1 Then
            If Not PictureBox1.Image Is Nothing Then
                PictureBox1.Image = Nothing
                If Not imageForPictureBox1 Is Nothing Then imageForPictureBox1.Dispose()
                flagPictureBox1Ready = False
            End If
        ElseIf curPictureBoxView = 2 Then
            If Not PictureBox2.Image Is Nothing Then
                PictureBox2.Image = Nothing
                If Not imageForPictureBox2 Is Nothing Then imageForPictureBox2.Dispose()
                flagPictureBox2Ready = False
            End If
        Else
            If Not PictureBox3.Image Is Nothing Then
                PictureBox3.Image = Nothing
                If Not imageForPictureBox3 Is Nothing Then imageForPictureBox3.Dispose()
                flagPictureBox3Ready = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Appends one row to the action queue and then updates the file list at once, before
    ''' ActWithFiles has acted, so the display can move on immediately. Action codes are compared as
    ''' strings.
    ''' </summary>
    Private Sub AddFILEIOActionInArrayForThread(ByVal sourceFileName As String, ByVal actionFlag As String, Optional ByVal targetFileName As String = "", Optional ByVal numberInCurFileArray As Integer = 0, Optional ByVal addMode As Boolean = False, Optional ByVal countTiSkipedDimItems As Integer = 0)
        arrayOfFileActions(countOfFilesReadyForThreadAction, 0) = sourceFileName
        arrayOfFileActions(countOfFilesReadyForThreadAction, 1) = actionFlag 'del1/move3/copy2
        arrayOfFileActions(countOfFilesReadyForThreadAction, 2) = targetFileName
        countOfFilesReadyForThreadAction = countOfFilesReadyForThreadAction + 1
        ' The write position wraps from row 9999 back to row 0, matching the read position's wrap
        ' in ActWithFiles.
        If countOfFilesReadyForThreadAction > 9999 Then
            countOfFilesReadyForThreadAction = 0
        End If
        ' addMode is used by undo to put a returned file back into the list at the current
        ' position. The count grows by one. A copied file that stayed in the list
        ' (flagToExcludeCopyedFiles off) is not put in a second time.
        If addMode Then
            If Array.IndexOf(curArrayOfFileNames, targetFileName, 0, countOfFiles) < 0 Then
                curArrayOfFileNames = AddFileInArray(curArrayOfFileNames, targetFileName, curFileNumber)
                countOfFiles = countOfFiles + 1
            End If
        Else
            ' Deletes and moves always take the file out of the list; a copy takes it out only
            ' when flagToExcludeCopyedFiles is set.
            If Not actionFlag = "4" And (flagToExcludeCopyedFiles Or Not actionFlag = "2") Then
                ' Callers that remove several grid files in one pass count up the removals already
                ' queued. Each earlier removal shifts later list positions down by one. For
                ' example, with files 5 and 8 checked, after 5 is removed the old 8 sits at 7 = 8
                ' - 1. On a page that wraps from the last files back to file 0, removals earlier in
                ' the pass may lie after this file, so a file not found there is looked up by name.
                Dim indexInList As Integer = numberInCurFileArray - countTiSkipedDimItems
                If indexInList < 0 OrElse Not curArrayOfFileNames(indexInList) = sourceFileName Then indexInList = Array.IndexOf(curArrayOfFileNames, sourceFileName, 0, countOfFiles)
                curArrayOfFileNames = RemoveFileInArray(Of String)(curArrayOfFileNames, indexInList)
                countOfFiles = countOfFiles - 1
                ' Removing the last entry while it is current moves curFileNumber back by one.
                ' With 5 files at index 4, the removal leaves 4 files and curFileNumber 3.
                If curFileNumber > countOfFiles - 1 Then
                    curFileNumber = countOfFiles - 1
                End If
                ' Any stacked box still showing the removed file is emptied now and its ready flag
                ' cleared, so no box keeps an image of a file the queue will delete or move.
                If fileNameOfPictureBox1 = sourceFileName And Not PictureBox1.Image Is Nothing Then
                    PictureBox1.Image.Dispose()
                    flagPictureBox1Ready = False
                    PictureBox1.Image = Nothing
                End If
                If fileNameOfPictureBox2 = sourceFileName And Not PictureBox2.Image Is Nothing Then
                    PictureBox2.Image.Dispose()
                    flagPictureBox2Ready = False
                    PictureBox2.Image = Nothing
                End If
                If fileNameOfPictureBox3 = sourceFileName And Not PictureBox3.Image Is Nothing Then
                    PictureBox3.Image.Dispose()
                    flagPictureBox3Ready = False
                    PictureBox3.Image = Nothing
                End If
            End If
        End If
        ' Set on every call, addMode included. Callers test it to decide whether to start GoThread
        ' and redraw.
        flagFilesForThreadActAreAdded = True
    End Sub
    ''' <summary>
    ''' Runs the queued actions. When useThreadsForActions is set they run on a thread named
    ''' FIS_fileActivity; otherwise ActWithFiles runs inline on the calling thread before GoThread
    ''' returns.
    ''' </summary>
    Private Sub GoThread()
        If useThreadsForActions Then
            If threadOfFileActions Is Nothing Then
                threadOfFileActions = New System.Threading.Thread(AddressOf ActWithFiles)
                threadOfFileActions.Name = "FIS_fileActivity"
                ' IsBackground lets the program exit without waiting for actions that are still
                ' queued.
                threadOfFileActions.IsBackground = True
                threadOfFileActions.Start()
            Else
                ' A worker that is still alive is left alone. Its loop re-reads the shared write
                ' position on each pass, so rows added meanwhile are taken up while it is still in
                ' that loop. A finished worker is replaced by a new one.
                If Not threadOfFileActions.IsAlive Then
                    threadOfFileActions = Nothing
                    threadOfFileActions = New System.Threading.Thread(AddressOf ActWithFiles)
                    threadOfFileActions.Name = "FIS_fileActivity"
                    threadOfFileActions.IsBackground = True
                    threadOfFileActions.Start()
                End If
            End If
        Else
            ActWithFiles()
        End If
    End Sub

    ''' <summary>
    ''' Central redraw. readMode 0 reads the folder, 1 steps forward, 2 steps back, 3 deletes, and
    ''' 98 and 99 redisplay the current index. resizeToo recomputes the grid cell sizes, refreshOnly
    ''' loads the list without displaying it, and resizeOnly lays out the grid cells without
    ''' reloading them.
    ''' </summary>
    Private Sub ReadFileOrReState(ByVal readMode As Integer, Optional ByVal resizeToo As Boolean = False, Optional ByVal refreshOnly As Boolean = False, Optional ByVal resizeOnly As Boolean = False)
        ' In picture mode the box on top is emptied first, so the previous picture is gone before
        ' the new read starts.
        If flagOfPictureModeNotVideo Then killPicture()

        ' Folder reads, video mode, single picture view and list-only refreshes all go through one
        ' ReadFileOrReStateInFor call, which falls back to PictureBox1. Only a grid in picture
        ' mode with files takes the page loop below.
        If readMode = 0 Or Not flagOfPictureModeNotVideo Or picViewMode = 0 Or refreshOnly Then
            ReadFileOrReStateInFor(readMode, Nothing, refreshOnly, False, False)
            ' Any single-file call other than 99 drops the saved grid page start, so LikeMiddle
            ' then opens the grid at the file now shown.
            If Not readMode = 99 Then
                numberWasFirstOnLastViewChange = 0
            End If
        ElseIf Not countOfFiles = 0 Then
            Dim countOfPicBoxsAt_X_dimZInt As Integer
            Dim countOfPicBoxsAt_Y_dimZInt As Integer
            Dim countOfPicBoxsAt_X_dimLessInt As Integer
            Dim countOfPicBoxsAt_Y_dimLessInt As Integer
            Dim increasingDeclinInd As Integer

            Dim picNumberHere As Integer
            Dim readModeAtStart As Integer = readMode
            Dim savedCurFileNumber As Integer

            ' Grid delete: every checked cell with a path is cleared and its file is queued for
            ' deletion. delCounter is the shift passed for the list positions already removed
            ' earlier in this pass. The page is then redrawn from curFileNumber as mode 99.
            If readMode = 3 Then
                Dim delCounter As Integer = 0
                Dim delFileName As String = ""
                Dim cursOrOnPB As Integer
                ' Cells are visited in index order, column by column. This matches the order in
                ' which the page was filled, so, apart from a page that wraps past the last file,
                ' list positions rise within the pass.
                For cursOrOnPB = 0 To countOfPicBoxsAt_X_dim * countOfPicBoxsAt_Y_dim - 1
                    If picBoxesIsChecked(cursOrOnPB) And Not picBoxesSavedFileName(cursOrOnPB) = "" Then
                        Try
                            picBoxes(cursOrOnPB).Image = Nothing
                            picBoxes(cursOrOnPB).BackgroundImage = Nothing
                            picBoxes(cursOrOnPB).SizeMode = PictureBoxSizeMode.Zoom
                            picBoxes(cursOrOnPB).BorderStyle = BorderStyle.None

                            picBoxesIsChecked(cursOrOnPB) = False
                            delFileName = picBoxesSavedFileName(cursOrOnPB)
                            If Not delFileName = "" Then
                                AddFILEIOActionInArrayForThread(delFileName, "1", , picBoxesSavedNumber(cursOrOnPB), , delCounter)
                                picBoxesSavedFileName(cursOrOnPB) = ""
                                delCounter = delCounter + 1
                            End If
                        Catch ex As Exception
                            MsgBox("ERR12: " + ex.Message)
                        End Try
                    End If
                Next cursOrOnPB
                countOfCheckedPics = 0
                ' The queue is started only when something was queued.
                If flagFilesForThreadActAreAdded Then GoThread()
                If delCounter = 1 Then
                    If lngRus Then
                        StatusL.Text = "Удален файл: " + delFileName
                    Else
                        StatusL.Text = "File deleted: " + delFileName

                    End If
                Else
                    If lngRus Then
                        StatusL.Text = "Удалено файлов: " + delCounter.ToString
                    Else
                        StatusL.Text = "Files deleted: " + delCounter.ToString
                    End If
                End If
                StatusL.BackColor = coloRed

                readMode = 99
            ElseIf readMode = 0 Then
                curFileNumber = 0
                readMode = 99
            End If
            ' Cell size is the panel size less 2 pixels, divided by the cell count and rounded
            ' down. A 1002 x 602 panel in a 5x3 grid gives 200 x 200 cells.
            If resizeToo Then
                picBoxsWidth = Int((Panel2.Width - 2) / countOfPicBoxsAt_X_dim)
                picBoxsHeight = Int((Panel2.Height - 2) / countOfPicBoxsAt_Y_dim)
            End If

            ' The loop bounds run from the first cell to the last with step 1. For readMode 2 they
            ' are swapped and the step is -1, so the page is filled backwards from its last cell.
            countOfPicBoxsAt_X_dimZInt = 0
            countOfPicBoxsAt_Y_dimZInt = 0
            countOfPicBoxsAt_X_dimLessInt = countOfPicBoxsAt_X_dim - 1
            countOfPicBoxsAt_Y_dimLessInt = countOfPicBoxsAt_Y_dim - 1
            increasingDeclinInd = 1

            If readMode = 2 Then
                countOfPicBoxsAt_X_dimZInt = countOfPicBoxsAt_X_dim - 1
                countOfPicBoxsAt_Y_dimZInt = countOfPicBoxsAt_Y_dim - 1
                countOfPicBoxsAt_Y_dimLessInt = 0
                countOfPicBoxsAt_X_dimLessInt = 0
                increasingDeclinInd = -1
            End If

            ' Page forward jumps by a full page. Past the end it restarts at 0, not at the
            ' remainder: with 20 files in a 5x3 grid, 0 goes to 15 and 15 goes to 0.
            If readMode = 1 Then
                curFileNumber = curFileNumber + countOfPicBoxsAt_X_dim * countOfPicBoxsAt_Y_dim
                If curFileNumber > countOfFiles - 1 Then
                    curFileNumber = 0
                End If
                readMode = 99
            ElseIf readMode = 2 Then
                curFileNumber = curFileNumber - 1
                If curFileNumber < 0 Then
                    curFileNumber = countOfFiles - 1
                End If
                readMode = 99
            End If

            ' picNumberHere is the index just before the page start (just after it when going
            ' back) and stays fixed. Once the file read last equals it, the run has come round the
            ' whole list and the remaining cells are blanked. Example: 10 files in a 5x3 grid from
            ' 0: picNumberHere wraps to 9, the cells show 0 to 9, and the last five stay empty.
            picNumberHere = curFileNumber - increasingDeclinInd
            If picNumberHere < 0 Then
                picNumberHere = countOfFiles - 1
            ElseIf picNumberHere > countOfFiles - 1 Then
                picNumberHere = 0
            End If
            ' 999999 stands for "no file read yet in this pass".
            numberOfPictureOfLastRead = 999999
            savedCurFileNumber = curFileNumber
            Dim X_Dim As Integer
            Dim Y_Dim As Integer
            For X_Dim = countOfPicBoxsAt_X_dimZInt To countOfPicBoxsAt_X_dimLessInt Step increasingDeclinInd
                For Y_Dim = countOfPicBoxsAt_Y_dimZInt To countOfPicBoxsAt_Y_dimLessInt Step increasingDeclinInd
                    Dim cursOrOnPB As Integer
                    ' Cells are numbered column by column. In a 5x3 grid, column 2 row 1 is cell 2
                    ' * 3 + 1 = 7, which is the "P7" box built by PicViewModeCh.
                    cursOrOnPB = X_Dim * countOfPicBoxsAt_Y_dim + Y_Dim
                    If resizeToo Then
                        picBoxes(cursOrOnPB).Width = picBoxsWidth
                        picBoxes(cursOrOnPB).Height = picBoxsHeight

                        picBoxes(cursOrOnPB).Location = New System.Drawing.Point(X_Dim * picBoxsWidth, Y_Dim * picBoxsHeight)
                        picBoxes(cursOrOnPB).BringToFront()
                    End If
                    If Not resizeOnly Then
                        ' A checked cell loses its check mark and overlay before it is refilled,
                        ' because the page now shows other files.
                        If picBoxesIsChecked(cursOrOnPB) Then
                            picBoxes(cursOrOnPB).Image = Nothing
                            picBoxes(cursOrOnPB).BackgroundImage = Nothing
                            picBoxes(cursOrOnPB).SizeMode = PictureBoxSizeMode.Zoom
                            picBoxes(cursOrOnPB).BorderStyle = BorderStyle.None
                            picBoxesIsChecked(cursOrOnPB) = False
                        End If
                        ' A blank cell has its path cleared, so checking, moving and deleting all
                        ' skip it.
                        If picNumberHere = numberOfPictureOfLastRead Then
                            picBoxes(cursOrOnPB).ImageLocation = ""
                            picBoxes(cursOrOnPB).Image = Nothing
                            picBoxesSavedFileName(cursOrOnPB) = ""
                            picBoxesSavedNumber(cursOrOnPB) = 0
                        Else
                            ' Every cell read passes nomessages True except the read for the last
                            ' cell visited, so the labels and file size are written by that read
                            ' only.
                            ReadFileOrReStateInFor(readMode, picBoxes(cursOrOnPB), refreshOnly, Not (X_Dim = countOfPicBoxsAt_X_dimLessInt And Y_Dim = countOfPicBoxsAt_Y_dimLessInt), picBoxesSavedFileName(cursOrOnPB) = fileNameOfPictureOfLastRead)
                            picBoxesSavedFileName(cursOrOnPB) = fileNameOfPictureOfLastRead
                            picBoxesSavedNumber(cursOrOnPB) = numberOfPictureOfLastRead
                            ' The first cell is read in mode 99, which shows the start index
                            ' itself. After that each cell steps one file forward, or one back on
                            ' a backward page.
                            If readModeAtStart = 2 Then
                                readMode = 2
                            Else
                                readMode = 1
                            End If
                        End If

                    End If
                Next Y_Dim
            Next X_Dim
            countOfCheckedPics = 0
            ' A forward page keeps its start. A backward page's last cell read is its top-left
            ' one, so curFileNumber stays at that lowest index. Example: 40 files, a 5x3 page at
            ' 15; Page Up fills cells with 14 down to 0 and leaves curFileNumber at 0.
            If Not readMode = 2 Then curFileNumber = savedCurFileNumber

            ' The upper figure is the start plus the page size, and only the start is made
            ' 1-based: a 5x3 page at 15 with 40 files reads "Files 16-30 from 40".
            Dim lastFileNumberOfPage As String
            lastFileNumberOfPage = (curFileNumber + countOfPicBoxsAt_X_dim * countOfPicBoxsAt_Y_dim).ToString
            If Not countOfFiles = 0 Then
                If lngRus Then
                    Label2.Text = "Файлы с " + (curFileNumber + 1).ToString + " по " + lastFileNumberOfPage + " из " + countOfFiles.ToString
                Else
                    Label2.Text = "Files " + (curFileNumber + 1).ToString + "-" + lastFileNumberOfPage + " from " + countOfFiles.ToString
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves curFileNumber according to readMode. Unless refreshOnly is set, it then shows the file
    ''' in curPictureBox or the video control, writes the labels and starts the neighbour
    ''' preloading. The parameters are untyped, and a Nothing box means PictureBox1. Grid pages call
    ''' it once per cell.
    ''' </summary>
    Private Sub ReadFileOrReStateInFor(ByVal readMode, ByVal curPictureBox, ByVal refreshOnly, ByVal nomessages, ByVal samePicture)
        Dim flagFileIsMovingBack As Boolean = False
        If curPictureBox Is Nothing Then
            curPictureBox = PictureBox1
        End If

        Select Case readMode
            Case 1
                curFileNumber = curFileNumber + 1
                If curFileNumber > countOfFiles - 1 Then
                    curFileNumber = 0
                End If
            ' Mode 99 only clamps into range; for example, a -1 from a failed name lookup becomes
            ' 0.
            Case 99
                If curFileNumber < 0 Then
                    curFileNumber = 0
                End If
                If curFileNumber > countOfFiles - 1 Then
                    curFileNumber = countOfFiles - 1
                End If
            ' Refresh paints the orange status before GetFiles blocks the UI thread.
            Case 0
                If Not nomessages Then
                    If lngRus Then
                        StatusL.Text = "Чтение каталога.. ждите!"
                    Else
                        StatusL.Text = "Reading files in folder.. wait! "
                    End If
                    StatusL.BackColor = Color.Orange
                    Refresh()
                End If
                Try
                    ' SearchAllSubDirectories puts files from subfolders into the same flat list.
                    If readSubFolderToo Then
                        filesInFolderCollection = FileIO.FileSystem.GetFiles(folderOfFiles, FileIO.SearchOption.SearchAllSubDirectories, curFilesMask)
                    Else
                        filesInFolderCollection = FileIO.FileSystem.GetFiles(folderOfFiles, FileIO.SearchOption.SearchTopLevelOnly, curFilesMask)
                    End If

                    ' The new names overwrite the front of the buffer. countOfFiles is updated
                    ' only after the copy succeeds, so on failure the previous count stays.
                    filesInFolderCollection.CopyTo(curArrayOfFileNames, 0)
                    StatusL.Text = ""
                    countOfFiles = filesInFolderCollection.Count
                    ' refreshOnly keeps curFileNumber, which lets startup restore the saved
                    ' LastCounter.
                    If Not refreshOnly Then
                        curFileNumber = 0
                    End If
                Catch ex As Exception
                    MsgBox("ERR1: " + ex.Message)
                End Try

                StatusL.BackColor = Color.Empty


            Case 2
                curFileNumber = curFileNumber - 1

                If curFileNumber < 0 Then
                    curFileNumber = countOfFiles - 1
                End If

            ' Deletes the current file. The display lets go of it, then the delete is queued with
            ' curFileNumber as its list position. The list shrinks at once, so the same index now
            ' holds the following file, which the code below shows: deleting index 3 of 10 leaves
            ' 9 files, with the old index 4 now at 3.
            Case 3
                If Not curFileName = "" Then
                    Try
                        If flagOfPictureModeNotVideo Then
                            killPicture()
                        Else
                            videoBox1.URL = Nothing
                        End If

                        AddFILEIOActionInArrayForThread(curFileName, "1", , curFileNumber)
                        GoThread()
                        If Not nomessages Then
                            If lngRus Then
                                StatusL.Text = "удален: " + curFileName
                            Else
                                StatusL.Text = "file deleted: " + curFileName
                            End If
                            StatusL.BackColor = coloRed
                        End If

                    Catch ex As Exception
                        MsgBox("ERR2: " + ex.Message)
                    End Try
                Else
                    If Not nomessages Then
                        If lngRus Then
                            StatusL.Text = "! Нет файла для удаления"
                        Else
                            StatusL.Text = "! No file for deleting"
                        End If
                        StatusL.BackColor = coloRed
                    End If
                End If

            ' After an undo, the path just put back in the list may not have been moved back yet.
            ' This flag turns a read error into a Label3 note instead of a message box.
            Case 98
                flagFileIsMovingBack = True


        End Select

        Dim FileLength As Long = -1
        ' With refreshOnly nothing below runs: no display, no labels and no preloading.
        If Not refreshOnly Then
            curFileName = ""
            If Not countOfFiles = 0 Then
                curFileName = curArrayOfFileNames(curFileNumber)

                Try

                    If flagOfPictureModeNotVideo Then
                        ' With skipNSFiles each file is test-decoded, and unreadable ones are
                        ' skipped in the direction of travel (back for mode 2, forward otherwise),
                        ' wrapping round. The loop ends at a readable file or when
                        ' FindImageWhatSupported gives up.
                        If skipNSFiles Then
                            Try
                                Do While Not FindImageWhatSupported(readMode, curPictureBox)
                                    If readMode = 2 Then
                                        curFileNumber = curFileNumber - 1
                                        If curFileNumber < 0 Then
                                            curFileNumber = countOfFiles - 1
                                        End If
                                    Else
                                        curFileNumber = curFileNumber + 1
                                        If curFileNumber > countOfFiles - 1 Then
                                            curFileNumber = 0
                                        End If

                                    End If
                                    curFileName = curArrayOfFileNames(curFileNumber)
                                Loop
                            Catch ex As Exception
                                MsgBox("ERR20:" + ex.Message)
                                FileLength = 0
                            End Try

                        Else
                            ' Reuse of a preload: when box 2 or 3 already holds this path with its
                            ' ready flag set, that box is just brought to the front, with no disk
                            ' read.
                            If preCashingIsEnabled And picViewMode = 0 And flagPictureBox2Ready And curFileName = fileNameOfPictureBox2 And Not PictureBox2.Image Is Nothing Then
                                curPictureBoxView = 2
                                PictureBox2.BringToFront()
                            ElseIf preCashingIsEnabled And picViewMode = 0 And flagPictureBox3Ready And curFileName = fileNameOfPictureBox3 And Not PictureBox3.Image Is Nothing Then
                                curPictureBoxView = 3
                                PictureBox3.BringToFront()
                            Else
                                ' Otherwise PictureBox1, or in a grid the cell passed in, shows
                                ' the file.
                                curPictureBoxView = 1
                                If picViewMode = 0 Then
                                    ' The file is decoded with Image.FromFile only as a test. On
                                    ' success the box is pointed at it through ImageLocation, and
                                    ' the test image is disposed in Finally; on failure the box
                                    ' shows the file_not_support resource. The read is skipped
                                    ' when samePicture is set, or when PictureBox1's recorded path
                                    ' is this file and the box still has an image.
                                    If Not samePicture And (Not fileNameOfPictureBox1 = curFileName Or curPictureBox.Image Is Nothing) Then
                                        Try
                                            If Not curPictureBox.image Is Nothing Then
                                                curPictureBox.image.dispose()
                                                curPictureBox.image = Nothing
                                            End If
                                            If Not imageForPictureBox1 Is Nothing Then
                                                imageForPictureBox1.Dispose()
                                                imageForPictureBox1 = Nothing
                                            End If
                                            My.Application.Log.WriteEntry(" readFromFile: " + curFileName + " in PictureBox1")
                                            imageForPictureBox1 = Image.FromFile(curFileName)
                                            curPictureBox.ImageLocation = curFileName
                                        Catch ex As Exception
                                            curPictureBox.Image = My.Resources.file_not_support
                                        Finally

                                            If Not imageForPictureBox1 Is Nothing Then
                                                imageForPictureBox1.Dispose()
                                                imageForPictureBox1 = Nothing
                                            End If
                                        End Try
                                    End If

                                Else
                                    ' Grid cells are only pointed at the file. The ErrorImage and
                                    ' InitialImage set on each cell in PicViewModeCh are what the
                                    ' box shows for a failed or unfinished load.
                                    curPictureBox.ImageLocation = curFileName
                                End If

                                If picViewMode = 0 Then
                                    curPictureBox.BringToFront()
                                End If
                            End If
                        End If

                        ' Recorded for the grid loop, which copies them into the cell's saved
                        ' number and path.
                        numberOfPictureOfLastRead = curFileNumber
                        fileNameOfPictureOfLastRead = curFileName
                    Else
                        ' Video mode hands the path to the player and starts it; nothing is
                        ' decoded here.
                        videoBox1.URL = curFileName
                        videoBox1.Ctlcontrols.play()
                    End If
                    ' File size for Label3. -1 means it was not read, and 0 is shown as " 0 Kb!".
                    If Not nomessages Then
                        Try
                            Dim fileInfo1 As System.IO.FileInfo
                            fileInfo1 = My.Computer.FileSystem.GetFileInfo(curFileName)
                            FileLength = fileInfo1.Length
                        Catch ex As Exception
                            MsgBox("ERR16:" + ex.Message)
                            FileLength = 0
                        End Try
                    Else
                        FileLength = 0
                    End If

                Catch ex As Exception
                    ' Errors anywhere in the display step land here. During an undo (mode 98) they
                    ' become a Label3 note instead of a message box.
                    If Not flagFileIsMovingBack Then
                        MsgBox("ERR3:" + ex.Message)
                    Else
                        If Not nomessages Then
                            If lngRus Then
                                Label3.Text = "Файл " + curFileName + " перемещается назад операционной системой."
                            Else
                                Label3.Text = "File " + curFileName + " moving back by OS."
                            End If
                        End If
                    End If
                End Try
                ' Single view shows the 1-based position: index 4 of 10 reads "File: 5 from 10".
                If picViewMode = 0 And Not nomessages Then
                    If lngRus Then
                        Label2.Text = "Файл: " + (curFileNumber + 1).ToString + " из " + countOfFiles.ToString
                    Else
                        Label2.Text = "File: " + (curFileNumber + 1).ToString + " from " + countOfFiles.ToString
                    End If
                End If

            Else
                ' With no files the display is emptied and the status warns.
                If flagOfPictureModeNotVideo Then
                    killPicture()
                Else
                    videoBox1.URL = Nothing
                End If
                If Not nomessages Then
                    Label2.Text = ""
                    If lngRus Then
                        StatusL.Text = "! Нет файлов в папке"
                    Else
                        StatusL.Text = "! No files in folder"
                    End If
                    StatusL.BackColor = coloRed
                End If
            End If

            If curFileName = "" Then
                Label3.Text = ""
            Else
                If Not nomessages Then
                    If lngRus Then
                        Label3.Text = "Текущий: " + curFileName
                    Else
                        Label3.Text = "Current: " + curFileName
                    End If
                    If Not FileLength = -1 Then
                        If FileLength = 0 Then
                            Label3.Text = Label3.Text + " 0 Kb!"
                        Else
                            ' Bytes are divided by 1000, so 2,500,000 bytes show as "2500Kb.".
                            Label3.Text = Label3.Text + "   " + (FileLength / 1000).ToString + "Kb."
                        End If
                    End If
                End If
            End If
            ' Preloading runs only in single picture view, with precache on, skipNSFiles off and
            ' at least one file.
            If picViewMode = 0 And Not skipNSFiles And preCashingIsEnabled And flagOfPictureModeNotVideo And Not countOfFiles = 0 Then
                curFileNumberInCash = curFileNumber
                ' The neighbour task runs once here on the UI thread, and then again from a fresh
                ' background thread, which hands it to the UI thread since it sets the boxes.
                imageCashingThreadTask()
                If Not treadOfImagesCashing Is Nothing Then
                    ' The previous caching thread is aborted before its replacement starts.
                    treadOfImagesCashing.Abort()
                End If
                treadOfImagesCashing = New System.Threading.Thread(Sub() BeginInvoke(New MethodInvoker(AddressOf imageCashingThreadTask)))
                treadOfImagesCashing.Name = "FIS_imageCashing"
                treadOfImagesCashing.IsBackground = True
                treadOfImagesCashing.Start()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Decoding through a stream decides whether the file counts as supported; only then does the
    ''' box load it (the boxes load at once, since Mono's background loading refuses a second file
    ''' while the first is still loading).
    ''' </summary>
    Private Function FindImageWhatSupported(ByVal readMode, ByVal curPictureBox) As Boolean

        ' Reads the path from the field curFileName, which the caller's loop advances, rather than
        ' from a parameter. The trial decode and its stream are both disposed in Finally.
        Dim streamForRead2 As System.IO.FileStream = Nothing
        Dim flagFindImageWhatSupported = False
        Dim image1 As Image = Nothing
        Try
            My.Application.Log.WriteEntry(" readFromFileStream: " + curFileName + " in img")
            streamForRead2 = New System.IO.FileStream(curFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
            image1 = Image.FromStream(streamForRead2)
            curPictureBox.ImageLocation = curFileName
            ' A success resets the counter, so only consecutive failures add up.
            countOfSkipedUnsupportedFiles = 0
            flagFindImageWhatSupported = True
        Catch ex As Exception

            countOfSkipedUnsupportedFiles = countOfSkipedUnsupportedFiles + 1
            ' After more than countOfFiles failures in a row it stops the caller's skipping loop
            ' by returning True, with the file_not_support picture shown. With 3 files and none
            ' readable, the fourth failure ends it. The counter starts again at 0 for the next
            ' search.
            If countOfSkipedUnsupportedFiles > countOfFiles Then
                countOfSkipedUnsupportedFiles = 0
                If lngRus Then
                    MsgBox("Поддерживаемых файлов-картинок в каталоге нет!")
                Else
                    MsgBox("There no one image are supported in this folder!")
                End If
                curPictureBox.Image = My.Resources.file_not_support
                flagFindImageWhatSupported = True
            Else
                flagFindImageWhatSupported = False
            End If
        Finally
            If Not image1 Is Nothing Then
                image1.Dispose()
                image1 = Nothing
            End If
            If Not streamForRead2 Is Nothing Then
                streamForRead2.Dispose()
                streamForRead2 = Nothing
            End If
        End Try
        Return flagFindImageWhatSupported


    End Function
    ''' <summary>
    ''' The table form opens on the first activation after load when the saved setting asked for it.
    ''' </summary>
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If flagOfFormOfTableAndSettingsAreOpened Then
            If Not numFormInSmallMode Then
                Form2.Show()
            Else
                Form4.Show()
            End If
            flagOfFormOfTableAndSettingsAreOpened = False

        End If
    End Sub

    ''' <summary>
    ''' Status-bar colours indexed by the digit-key number in MoveOrCopyAction, so each target key
    ''' tints the status bar in its own colour.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        colorsOfFolderArray(0) = Color.FromArgb(255, 255, 235)
        colorsOfFolderArray(1) = Color.FromArgb(255, 235, 255)
        colorsOfFolderArray(2) = Color.FromArgb(235, 255, 255)
        colorsOfFolderArray(3) = Color.FromArgb(255, 255, 235)
        colorsOfFolderArray(4) = Color.FromArgb(235, 235, 255)
        colorsOfFolderArray(5) = Color.FromArgb(235, 255, 235)
        colorsOfFolderArray(6) = Color.FromArgb(235, 235, 235)
        colorsOfFolderArray(7) = Color.FromArgb(215, 235, 255)
        colorsOfFolderArray(8) = Color.FromArgb(255, 235, 215)
        colorsOfFolderArray(9) = Color.FromArgb(255, 215, 235)

        ' Command() returns the command-line text after the program name, trimmed of surrounding
        ' spaces.
        Dim filePathNameFromCommandLine As String = Trim(Command())
        If Not filePathNameFromCommandLine = "" Then
            Try
                folderOfFiles = filePathNameFromCommandLine
                ' The argument is taken as a file when it is longer than 7 characters and its
                ' fourth character from the end is a dot. For example, "C:\pics\cat.jpg" opens the
                ' folder C:\pics at cat.jpg. Anything else is taken as a folder.
                If Len(filePathNameFromCommandLine) > 7 Then
                    If filePathNameFromCommandLine.Substring(Len(filePathNameFromCommandLine) - 4, 1) = "." Then
                        Dim fileInfoByCommandLine As System.IO.FileInfo
                        fileInfoByCommandLine = My.Computer.FileSystem.GetFileInfo(filePathNameFromCommandLine)
                        folderOfFiles = fileInfoByCommandLine.DirectoryName
                        curFileName = filePathNameFromCommandLine
                    End If

                End If
                TextBox1.Text = folderOfFiles

            Catch ex As Exception
                MsgBox("Error open file: " + filePathNameFromCommandLine)
            End Try

        End If

        ' Any failure in this block, such as a setting that does not parse as a number, shows ERR4
        ' and skips every setting after it.
        Try
            Dim j As Integer
            ' Eleven target folders: keys 1 to 9 use entries 1 to 9, and key 0 uses entry 10.
            For j = 0 To 10
                moveOnKey(j) = GetSetting(appName, secName, "MoveOn" + j.ToString, "")
            Next
            readSubFolderToo = (GetSetting(appName, secName, "readSubFolderToo", "0") = "1")
            lngRus = (GetSetting(appName, secName, "LngRus", "1") = "1")
            flagToExcludeCopyedFiles = (GetSetting(appName, secName, "flagToExcludeCopyedFiles", "1") = "1")
            flagDeleteToRecycle = (GetSetting(appName, secName, "flagDeleteToRecycle", "0") = "1")
            numFormInSmallMode = (GetSetting(appName, secName, "numFormInSmallMode", "0") = "1")
            lngCh()
            Dim pictureModeNotVideoGS As String
            pictureModeNotVideoGS = GetSetting(appName, secName, "pictureModeNotVideo", "1")
            If pictureModeNotVideoGS = "1" Then
                flagOfPictureModeNotVideo = True
            Else
                flagOfPictureModeNotVideo = False
            End If
            gopictureModeNotVideo()

            copyMode = (GetSetting(appName, secName, "CopyMode", "0") = "1")
            flagOfFormOfTableAndSettingsAreOpened = (GetSetting(appName, secName, "formOfTableAndSettingsAreOpened", "1") = "1")
            skipNSFiles = (GetSetting(appName, secName, "SkipNSFiles", "1") = "1")

            ' The 1x1 defaults come first, so a bad grid setting falls back to single view through
            ' the inner Catch.
            countOfPicBoxsAt_X_dim = 1
            countOfPicBoxsAt_Y_dim = 1
            Try
                picViewMode = Integer.Parse(GetSetting(appName, secName, "picViewMode", "0"))
                ComboBox2.Text = GetSetting(appName, secName, "countOfPicBoxsAt_X_dim", "1")
                countOfPicBoxsAt_X_dim = Integer.Parse(ComboBox2.Text)

                ComboBox3.Text = GetSetting(appName, secName, "countOfPicBoxsAt_Y_dim", "1")
                countOfPicBoxsAt_Y_dim = Integer.Parse(ComboBox3.Text)
                ' The combo shows the grid size only for a saved grid other than 1x1.
                If Not picViewMode = 0 And (Not countOfPicBoxsAt_X_dim = 1 Or Not countOfPicBoxsAt_Y_dim = 1) Then
                    ComboBox1.Text = ComboBox2.Text + "x" + ComboBox3.Text
                End If

            Catch ex As Exception
                picViewMode = 0
            End Try
            PicViewModeCh()
            preCashingIsEnabled = (GetSetting(appName, secName, "preCashingIsEnabled", "1") = "1")

            ' Without a command-line path, the saved mask, folder and position are restored. With
            ' a path, the folder is read from file 0, and for a file argument its position is
            ' looked up afterwards.
            If folderOfFiles = "" Then
                curFilesMask = GetSetting(appName, secName, "FileMask", "*.*")
                folderOfFiles = GetSetting(appName, secName, "ImageFolder", "")

                If Not folderOfFiles = "" Then
                    TextBox1.Text = folderOfFiles
                    ' LastCounter is set before the list-only read, which keeps it. The mode 99
                    ' redisplay below clamps it if the folder has shrunk, so a saved 120 in a
                    ' folder now holding 80 files becomes 79.
                    curFileNumber = Integer.Parse(GetSetting(appName, secName, "LastCounter", "0"))
                    ReadFileOrReState(0, False, True)
                End If

            ElseIf curFileName = "" Then
                ReadFileOrReState(0, True)
            Else
                Dim curFileNameHere As String

                curFileNameHere = curFileName
                ReadFileOrReState(0, True)
                curFileName = curFileNameHere
                ' A file argument is found by name in the buffer. A name that is not found gives
                ' -1, which the mode 99 redisplay below clamps to 0.
                curFileNumber = Array.IndexOf(curArrayOfFileNames, curFileName)
            End If

            ReadFileOrReState(99)
            overWriteMode = Integer.Parse(GetSetting(appName, secName, "overWriteMode", "0"))
            lastExistAction = Integer.Parse(GetSetting(appName, secName, "lastExistAction", "0"))
            curSizeMode = Integer.Parse(GetSetting(appName, secName, "curSizeMode", "0"))
            ' ChangeSizeMode(True) lays out the panels and grid cells without reloading the
            ' pictures.
            ChangeSizeMode(True)
            useThreadsForActions = (GetSetting(appName, secName, "useThreadsForActions", "1") = "1")

            Dim firstRunLabelTime As String
            firstRunLabelTime = GetSetting(appName, secName, "FirstRun", "")
            ' An empty FirstRun setting marks the first start; the current date is stored and the
            ' help text is shown.
            If firstRunLabelTime = "" Then
                SaveSetting(appName, secName, "FirstRun", Today.ToString)
                FirstRun.Visible = True
                FirstRun.BringToFront()
            Else
                FirstRun.Visible = (GetSetting(appName, secName, "FirstRunShow", "0") = "1")
                If FirstRun.Visible Then FirstRun.BringToFront()
            End If

            If GetSetting(appName, secName, "FormWindowStateMaximized", "0") = "1" Then
                Me.WindowState = FormWindowState.Maximized
            End If

        Catch ex As Exception
            MsgBox("ERR4: " + ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Switches the controls between picture and video mode. Picture mode clears all three ready
    ''' flags, so nothing preloaded before the switch is reused. It also brings the box on top to
    ''' the front and keeps the existing grid cells. Video mode sends the boxes and the grid back
    ''' and shows videoBox1.
    ''' </summary>
    Private Sub gopictureModeNotVideo()
        If flagOfPictureModeNotVideo Then
            flagPictureBox3Ready = False
            flagPictureBox2Ready = False
            flagPictureBox1Ready = False
            videoBox1.Visible = False
            If curPictureBoxView = 1 Then
                PictureBox1.BringToFront()
            ElseIf curPictureBoxView = 2 Then
                PictureBox2.BringToFront()
            Else
                PictureBox3.BringToFront()
            End If
            ComboBox1.Visible = True
            ComboBox2.Visible = True
            ComboBox3.Visible = True
            PicViewModeCh(True)
            Panel2.Visible = True
        Else
            PictureBox1.SendToBack()
            PictureBox2.SendToBack()
            PictureBox3.SendToBack()
            Panel2.SendToBack()

            Panel2.Visible = False
            Panel3.BringToFront()
            videoBox1.Visible = True
            videoBox1.BringToFront()
            ComboBox1.Visible = False
            ComboBox2.Visible = False
            ComboBox3.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Minimizing the form also minimizes Form2 when its CheckBox2 is visible. Every size change
    ''' re-lays out the controls without reloading grid cells.
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If Me.WindowState = FormWindowState.Minimized And Form2.CheckBox2.Visible = True Then
            Form2.WindowState = FormWindowState.Minimized
        End If
        ReSizeForm(True)
    End Sub
    ''' <summary>
    ''' All display surfaces share one size: the form less 15 pixels across and 110 down, so a 1015
    ''' x 710 form gives 1000 x 600. The stacked boxes and the video control sit at PictureBox1's
    ''' location, and the panels and help text at Panel2's.
    ''' </summary>
    Private Sub ReSizeForm(Optional ByVal noReState As Boolean = False)
        Dim Form1W As Integer
        Dim Form1H As Integer

        Form1W = Me.Width - 15
        Form1H = Me.Height - 110

        FirstRun.Location = Panel2.Location
        Dim curLoc As Point
        curLoc = PictureBox1.Location
        videoBox1.Location = curLoc
        PictureBox2.Location = curLoc
        PictureBox3.Location = curLoc
        Panel3.Location = Panel2.Location
        Panel2.Width = Form1W
        Panel3.Width = Form1W

        PictureBox1.Width = Form1W
        videoBox1.Width = Form1W
        FirstRun.Width = Form1W
        PictureBox2.Width = Form1W
        PictureBox3.Width = Form1W

        Panel2.Height = Form1H
        Panel3.Height = Form1H
        PictureBox1.Height = Form1H
        videoBox1.Height = Form1H
        FirstRun.Height = Form1H
        PictureBox2.Height = Form1H
        PictureBox3.Height = Form1H
        ' In grid view the cells are laid out again. noReState is passed as resizeOnly: True only
        ' moves and sizes the cells, while False also reloads their files.
        If flagOfPictureModeNotVideo And Not (picViewMode = 0) Then
            ReadFileOrReState(99, True, refreshOnly:=False, resizeOnly:=noReState)
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ReadFileOrReState(1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ReadFileOrReState(2)
    End Sub

    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        mouseUse(e)
    End Sub
    ''' <summary>
    ''' Mouse actions; e is untyped and read late-bound. A click (Delta 0) with the left or first
    ''' extra button steps forward, the right or second extra button steps back, and the middle
    ''' button opens the grid through LikeMiddle. Wheel down steps forward and wheel up steps back.
    ''' </summary>
    Private Sub mouseUse(ByVal e, Optional ByVal thisLikeMiddle = False)
        Select Case e.Delta
            Case 0
                Select Case e.Button
                    Case Windows.Forms.MouseButtons.Left
                        ReadFileOrReState(1)
                    Case Windows.Forms.MouseButtons.Right
                        ReadFileOrReState(2)
                    Case Windows.Forms.MouseButtons.Middle
                        thisLikeMiddle = True
                    Case Windows.Forms.MouseButtons.XButton1
                        ReadFileOrReState(1)
                    Case Windows.Forms.MouseButtons.XButton2
                        ReadFileOrReState(2)

                End Select
            Case < 0
                ReadFileOrReState(1)

            Case > 0
                ReadFileOrReState(2)
        End Select


        ' A double-click passes thisLikeMiddle, so its button's action above runs first and the
        ' grid then opens.
        If thisLikeMiddle Then
            LikeMiddle()
        End If


    End Sub
    ''' <summary>
    ''' Opens the grid from single picture view. The first time, with no saved size, it uses 5x3,
    ''' builds fresh cells and starts at the current file. Otherwise it restores the saved grid size
    ''' and, when one was saved, the page start. In video mode it only steps to the next file.
    ''' </summary>
    Private Sub LikeMiddle()
        If flagOfPictureModeNotVideo Then
            picViewMode = 1
            If numberOf_X_lastDimViewChange = 0 Or numberOf_Y_lastDimViewChange = 0 Then
                countOfPicBoxsAt_X_dim = 5
                countOfPicBoxsAt_Y_dim = 3
                ComboBox2.Text = "5"
                ComboBox3.Text = "3"
                ComboBox1.Text = ComboBox2.Text + "x" + ComboBox3.Text
                PicViewModeCh()
            Else
                If Not numberWasFirstOnLastViewChange = 0 Then
                    curFileNumber = numberWasFirstOnLastViewChange
                End If
                countOfPicBoxsAt_X_dim = numberOf_X_lastDimViewChange
                countOfPicBoxsAt_Y_dim = numberOf_Y_lastDimViewChange
                ComboBox2.Text = countOfPicBoxsAt_X_dim.ToString
                ComboBox3.Text = countOfPicBoxsAt_Y_dim.ToString
                ComboBox1.Text = ComboBox2.Text + "x" + ComboBox3.Text

                ' The saved grid's cells are still in Panel2, because switching to single view
                ' through PicViewModeCh leaves Panel2's controls alone, so they are reused rather
                ' than rebuilt.
                PicViewModeCh(True)

            End If
            ' The redraw uses resizeToo, so the cells are sized and placed for the panel.
            ReadFileOrReState(99, True)
        Else
            ReadFileOrReState(1)
        End If
    End Sub
    ''' <summary>
    ''' Saves the settings that Form1_Load restores. LastCounter holds curFileNumber, so the next
    ''' start opens at the same position.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSetting(appName, secName, "ImageFolder", folderOfFiles)
            SaveSetting(appName, secName, "LastCounter", curFileNumber.ToString)
            Dim j As Integer
            For j = 0 To 10
                ' Each key's folder is saved in its own Try, so one failure does not stop the
                ' others.
                Try
                    SaveSetting(appName, secName, "MoveOn" + j.ToString, moveOnKey(j))
                Catch ex As Exception
                End Try

            Next


            If lngRus Then
                SaveSetting(appName, secName, "LngRus", "1")
            Else
                SaveSetting(appName, secName, "LngRus", "0")
            End If
            If FirstRun.Visible Then
                SaveSetting(appName, secName, "FirstRunShow", "1")
            Else
                SaveSetting(appName, secName, "FirstRunShow", "0")
            End If
            If flagOfPictureModeNotVideo Then
                SaveSetting(appName, secName, "pictureModeNotVideo", "1")

            Else
                SaveSetting(appName, secName, "pictureModeNotVideo", "0")
            End If
            If copyMode Then
                SaveSetting(appName, secName, "CopyMode", "1")
            Else
                SaveSetting(appName, secName, "CopyMode", "0")
            End If
            If Form2.Visible Or Form4.Visible Then
                SaveSetting(appName, secName, "formOfTableAndSettingsAreOpened", "1")
            Else
                SaveSetting(appName, secName, "formOfTableAndSettingsAreOpened", "0")
            End If

            If Form2.TopMost Then
                SaveSetting(appName, secName, "SetOnTop", "1")
            Else
                SaveSetting(appName, secName, "SetOnTop", "0")
            End If
            If skipNSFiles Then
                SaveSetting(appName, secName, "SkipNSFiles", "1")
            Else
                SaveSetting(appName, secName, "SkipNSFiles", "0")
            End If
            SaveSetting(appName, secName, "picViewMode", picViewMode.ToString)
            SaveSetting(appName, secName, "overWriteMode", overWriteMode.ToString)
            SaveSetting(appName, secName, "lastExistAction", lastExistAction.ToString)
            SaveSetting(appName, secName, "curSizeMode", curSizeMode.ToString)

            If preCashingIsEnabled Then
                SaveSetting(appName, secName, "preCashingIsEnabled", "1")
            Else
                SaveSetting(appName, secName, "preCashingIsEnabled", "0")
            End If
            SaveSetting(appName, secName, "LastRun", Today.ToString)

            If useThreadsForActions Then
                SaveSetting(appName, secName, "useThreadsForActions", "1")
            Else
                SaveSetting(appName, secName, "useThreadsForActions", "0")
            End If
            If flagDeleteToRecycle Then
                SaveSetting(appName, secName, "flagDeleteToRecycle", "1")
            Else
                SaveSetting(appName, secName, "flagDeleteToRecycle", "0")
            End If

            SaveSetting(appName, secName, "FileMask", curFilesMask)
            If readSubFolderToo Then
                SaveSetting(appName, secName, "readSubFolderToo", "1")
            Else
                SaveSetting(appName, secName, "readSubFolderToo", "0")
            End If
            If numFormInSmallMode Then
                SaveSetting(appName, secName, "numFormInSmallMode", "1")
            Else
                SaveSetting(appName, secName, "numFormInSmallMode", "0")
            End If
            If flagToExcludeCopyedFiles Then
                SaveSetting(appName, secName, "flagToExcludeCopyedFiles", "1")
            Else
                SaveSetting(appName, secName, "flagToExcludeCopyedFiles", "0")
            End If
            If Me.WindowState = FormWindowState.Maximized Then
                SaveSetting(appName, secName, "FormWindowStateMaximized", "1")
            Else
                SaveSetting(appName, secName, "FormWindowStateMaximized", "0")
            End If
            SaveSetting(appName, secName, "countOfPicBoxsAt_X_dim", countOfPicBoxsAt_X_dim.ToString)
            SaveSetting(appName, secName, "countOfPicBoxsAt_Y_dim", countOfPicBoxsAt_Y_dim.ToString)

        Catch ex As Exception
            MsgBox("ERR5: " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The status colour resets on every key before the key is handled.
    ''' </summary>
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        StatusL.BackColor = Color.Empty
        keybUse(e)
    End Sub

    ''' <summary>
    ''' Applies curSizeMode to the three stacked boxes and shows its letter in ComboBox4. Values
    ''' above 4 wrap to 0, so repeated V presses cycle Z, A, C, N, S.
    ''' </summary>
    Private Sub ChangeSizeMode(Optional ByVal noReState As Boolean = False)
        If curSizeMode > 4 Then
            curSizeMode = 0
        End If
        Dim fileSizeModeHere As PictureBoxSizeMode
        Select Case curSizeMode
            Case 0
                fileSizeModeHere = PictureBoxSizeMode.Zoom
                ComboBox4.Text = "Z"

            Case 1
                fileSizeModeHere = PictureBoxSizeMode.AutoSize
                ComboBox4.Text = "A"
            Case 2
                fileSizeModeHere = PictureBoxSizeMode.CenterImage
                ComboBox4.Text = "C"
            Case 3
                fileSizeModeHere = PictureBoxSizeMode.Normal
                ComboBox4.Text = "N"
            Case 4
                fileSizeModeHere = PictureBoxSizeMode.StretchImage
                ComboBox4.Text = "S"

        End Select
        PictureBox1.SizeMode = fileSizeModeHere
        PictureBox2.SizeMode = fileSizeModeHere
        PictureBox3.SizeMode = fileSizeModeHere
        ReSizeForm(noReState)
    End Sub
    ''' <summary>
    ''' Keyboard actions; e is untyped. The Select handles the plain keys, and the block after it
    ''' handles the Ctrl combinations. A Ctrl+digit reaches actOnKeyMoveOrCopy through the digit
    ''' cases, and that method checks Ctrl itself.
    ''' </summary>
    Sub keybUse(ByVal e)
        Dim ClickM As Boolean = False
        Dim ClickC As Boolean = False
        Select Case e.KeyCode

            Case Keys.N, Keys.PageDown, Keys.Space, Keys.Right, Keys.BrowserForward
                StatusL.Text = ""
                ReadFileOrReState(1)

            Case Keys.P, Keys.PageUp, Keys.Left, Keys.B, Keys.BrowserBack
                StatusL.Text = ""
                ReadFileOrReState(2)
            Case Keys.Home, Keys.H, Keys.BrowserHome
                curFileNumber = 0
                ReadFileOrReState(99)
                If lngRus Then
                    StatusL.Text = "Первый файл из каталога"
                Else
                    StatusL.Text = "First file from folder"
                End If
                StatusL.BackColor = Color.Empty
            ' End: in single view the index is set to countOfFiles, which mode 99 clamps to the
            ' last file. In grid view the page starts at the file count minus one page plus one:
            ' 40 files in a 5x3 grid start at 40 - 15 + 1 = 26. With fewer files than a page the
            ' start is negative, and mode 99 clamps it to 0.
            Case Keys.End, Keys.E, Keys.L, Keys.BrowserStop
                If picViewMode = 0 Then
                    curFileNumber = countOfFiles

                Else
                    curFileNumber = countOfFiles - (countOfPicBoxsAt_X_dim * countOfPicBoxsAt_Y_dim) + 1
                End If
                ReadFileOrReState(99)
                If lngRus Then
                    StatusL.Text = "Последний файл из каталога"
                Else
                    StatusL.Text = "Last file in foder"
                End If
                StatusL.BackColor = Color.Empty
            Case Keys.D, Keys.Delete
                ' Ctrl+D in the grid is left to the Ctrl block below.
                If Not (e.KeyCode = Keys.D And e.Modifiers = Keys.Control And flagOfPictureModeNotVideo And Not picViewMode = 0) Then
                    ReadFileOrReState(3)
                End If
            ' V cycles the size mode only in single picture view. In a grid it does nothing, and
            ' in video mode it pauses playback.
            Case Keys.V
                Try
                    If flagOfPictureModeNotVideo Then
                        If Not picViewMode = 0 Then
                            Exit Try
                        End If
                        curSizeMode = curSizeMode + 1
                        ChangeSizeMode()

                    Else
                        videoBox1.Ctlcontrols.pause()
                    End If
                Catch ex As Exception
                    MsgBox("ERR6: " + ex.Message)
                End Try

            Case Keys.D1, Keys.NumPad1
                actOnKeyMoveOrCopy(1)
            Case Keys.D2, Keys.NumPad2
                actOnKeyMoveOrCopy(2)
            Case Keys.D3, Keys.NumPad3
                actOnKeyMoveOrCopy(3)
            Case Keys.D4, Keys.NumPad4
                actOnKeyMoveOrCopy(4)
            Case Keys.D5, Keys.NumPad5
                actOnKeyMoveOrCopy(5)
            Case Keys.D6, Keys.NumPad6
                actOnKeyMoveOrCopy(6)
            Case Keys.D7, Keys.NumPad7
                actOnKeyMoveOrCopy(7)
            Case Keys.D8, Keys.NumPad8
                actOnKeyMoveOrCopy(8)
            Case Keys.D9, Keys.NumPad9
                actOnKeyMoveOrCopy(9)
            Case Keys.D0, Keys.NumPad0
                actOnKeyMoveOrCopy(10)
            ' R turns the shown picture 90 degrees clockwise and saves it over its file. In a grid
            ' it turns each checked cell's BackgroundImage, which is where CheckPicsBox keeps the
            ' picture while the check overlay is shown. In video mode R plays.
            Case Keys.R
                Try
                    If flagOfPictureModeNotVideo Then
                        If picViewMode = 0 Then
                            If curPictureBoxView = 2 Then
                                ' Mono's libgdiplus frees a drawn 24-bit picture twice when it is
                                ' turned; a copy turns safely and keeps the format for saving.
                                PictureBox2.Image = PictureBox2.Image.Clone()
                                PictureBox2.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
                                PictureBox2.Refresh()
                                PictureBox2.Image.Save(curFileName)
                            ElseIf curPictureBoxView = 3 Then
                                PictureBox3.Image = PictureBox3.Image.Clone()
                                PictureBox3.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
                                PictureBox3.Refresh()
                                PictureBox3.Image.Save(curFileName)
                            Else
                                PictureBox1.Image = PictureBox1.Image.Clone()
                                PictureBox1.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
                                PictureBox1.Refresh()
                                PictureBox1.Image.Save(curFileName)
                            End If

                            If lngRus Then
                                StatusL.Text = "Файл сохранен: " + curFileName
                            Else
                                StatusL.Text = "File saved: " + curFileName
                            End If
                        Else
                            Dim cursOrOnPB As Integer

                            For cursOrOnPB = 0 To countOfPicBoxsAt_X_dim * countOfPicBoxsAt_Y_dim - 1
                                If picBoxesIsChecked(cursOrOnPB) And Not picBoxesSavedFileName(cursOrOnPB) = "" Then
                                    picBoxes(cursOrOnPB).BackgroundImage = picBoxes(cursOrOnPB).BackgroundImage.Clone()
                                    picBoxes(cursOrOnPB).BackgroundImage.RotateFlip(RotateFlipType.Rotate90FlipNone)
                                    picBoxes(cursOrOnPB).Refresh()
                                    picBoxes(cursOrOnPB).BackgroundImage.Save(picBoxesSavedFileName(cursOrOnPB))

                                End If
                            Next cursOrOnPB
                            If lngRus Then
                                StatusL.Text = "Файлs сохранены. "
                            Else
                                StatusL.Text = "Files are saved. "
                            End If
                        End If
                    Else
                        videoBox1.Ctlcontrols.play()
                    End If
                Catch ex As Exception
                    MsgBox("ERR17: " + ex.Message)
                End Try

            ' T makes the same turn the other way (270 degrees) and saves it; in video mode it
            ' stops playback.
            Case Keys.T
                Try
                    If flagOfPictureModeNotVideo Then
                        If picViewMode = 0 Then
                            If curPictureBoxView = 2 Then
                                PictureBox2.Image = PictureBox2.Image.Clone()
                                PictureBox2.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
                                PictureBox2.Refresh()
                                PictureBox2.Image.Save(curFileName)
                            ElseIf curPictureBoxView = 3 Then
                                PictureBox3.Image = PictureBox3.Image.Clone()
                                PictureBox3.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
                                PictureBox3.Refresh()
                                PictureBox3.Image.Save(curFileName)
                            Else
                                PictureBox1.Image = PictureBox1.Image.Clone()
                                PictureBox1.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
                                PictureBox1.Refresh()
                                PictureBox1.Image.Save(curFileName)
                            End If
                            If lngRus Then
                                StatusL.Text = "Файл сохранен: " + curFileName
                            Else
                                StatusL.Text = "File saved: " + curFileName
                            End If
                        Else
                            Dim cursOrOnPB As Integer

                            For cursOrOnPB = 0 To countOfPicBoxsAt_X_dim * countOfPicBoxsAt_Y_dim - 1
                                If picBoxesIsChecked(cursOrOnPB) And Not picBoxesSavedFileName(cursOrOnPB) = "" Then
                                    picBoxes(cursOrOnPB).BackgroundImage = picBoxes(cursOrOnPB).BackgroundImage.Clone()
                                    picBoxes(cursOrOnPB).BackgroundImage.RotateFlip(RotateFlipType.Rotate270FlipNone)
                                    picBoxes(cursOrOnPB).Refresh()
                                    picBoxes(cursOrOnPB).BackgroundImage.Save(picBoxesSavedFileName(cursOrOnPB))

                                End If
                            Next cursOrOnPB
                            If lngRus Then
                                StatusL.Text = "Файлs сохранены. "
                            Else
                                StatusL.Text = "Files are saved. "
                            End If
                        End If
                    Else
                        videoBox1.Ctlcontrols.stop()
                    End If
                Catch ex As Exception
                    MsgBox("ERR18: " + ex.Message)
                End Try
            ' W goes back 10 files. Going below 0 gives countOfFiles - curFileNumber - 1, which
            ' lies past the end, and mode 99 clamps it to the last file. With 50 files at 3: 3 -
            ' 10 = -7, then 50 + 7 - 1 = 56, shown as 49.
            Case Keys.W
                curFileNumber = curFileNumber - 10
                If curFileNumber < 0 Then
                    curFileNumber = countOfFiles - curFileNumber - 1
                End If
                If curFileNumber < 0 Then
                    curFileNumber = 0
                End If
                ReadFileOrReState(99)
                If lngRus Then
                    StatusL.Text = "-10 файлов"
                Else
                    StatusL.Text = "-10 files"
                End If
                StatusL.BackColor = Color.Empty
            ' S goes forward 10 files. Past the end the index becomes curFileNumber - countOfFiles
            ' - 1: with 50 files at 45, 55 becomes 4. A result still past the end is clamped to
            ' the last file.
            Case Keys.S
                curFileNumber = curFileNumber + 10
                If curFileNumber > countOfFiles - 1 Then
                    curFileNumber = curFileNumber - countOfFiles - 1
                End If
                If curFileNumber > countOfFiles - 1 Then
                    curFileNumber = countOfFiles - 1
                End If
                ReadFileOrReState(99)
                If lngRus Then
                    StatusL.Text = "+10 файлов"
                Else
                    StatusL.Text = "+10 files"
                End If
                StatusL.BackColor = Color.Empty
            ' X works like S for 100 files. With 30 files at 25, 125 becomes 94 and is then
            ' clamped to 29.
            Case Keys.X
                curFileNumber = curFileNumber + 100
                If curFileNumber > countOfFiles - 1 Then
                    curFileNumber = curFileNumber - countOfFiles - 1
                End If
                If curFileNumber > countOfFiles - 1 Then
                    curFileNumber = countOfFiles - 1
                End If
                ReadFileOrReState(99)
                If lngRus Then
                    StatusL.Text = "+100 файлов"
                Else
                    StatusL.Text = "+100 files"
                End If
                StatusL.BackColor = Color.Empty
            ' Q works like W for 100 files.
            Case Keys.Q
                curFileNumber = curFileNumber - 100
                If curFileNumber < 0 Then
                    curFileNumber = countOfFiles - curFileNumber - 1
                End If
                If curFileNumber < 0 Then
                    curFileNumber = 0
                End If
                ReadFileOrReState(99)
                If lngRus Then
                    StatusL.Text = "-100 файлов"
                Else
                    StatusL.Text = "-100 files"
                End If
                StatusL.BackColor = Color.Empty

            Case Keys.F
                If Not flagOfPictureModeNotVideo Then
                    videoBox1.fullScreen = Not videoBox1.fullScreen
                End If

            Case Keys.F1
                FirstRun.Visible = True
                FirstRun.Show()
                FirstRun.BringToFront()

            Case Keys.F2

                If Not numFormInSmallMode Then
                    Form2.Show()
                Else
                    Form4.Show()
                End If
            Case Keys.U, Keys.F12
                UndoLastAction()
            ' Keys.NoName only redisplays the current file.
            Case Keys.NoName
                ReadFileOrReState(99)


            Case Keys.Escape
                Me.Close()

            Case Keys.Z

                ' Checking the new mode's button unchecks the other one. Both CheckedChanged
                ' handlers run, the checked button's last, and repeat the mode switch and reload.
                flagOfPictureModeNotVideo = Not flagOfPictureModeNotVideo
                If flagOfPictureModeNotVideo Then
                    RadioButtonPicVid.Checked = True
                Else
                    RadioButton1.Checked = True
                End If
                gopictureModeNotVideo()
                ReadFileOrReState(99)

            ' The refresh key rereads the folder from its first file and shows it.
            Case Keys.BrowserRefresh
                ReadFileOrReState(0, True)
                ReadFileOrReState(99)
            Case Keys.Enter
                LikeMiddle()

        End Select


        ' Ctrl+M and Ctrl+C ask for a target folder and then move or copy. Ctrl+A and Ctrl+D
        ' invert the check of each filled cell in a grid, so cells that were checked before become
        ' unchecked, and Ctrl+D then deletes the cells left checked.
        If e.Modifiers = Keys.Control Then
            If e.keycode = Keys.M Then
                ClickM = True
            ElseIf e.keycode = Keys.C Then
                ClickM = True
                ClickC = True

            ElseIf e.keycode = Keys.A Or e.keycode = Keys.D Then
                ' CTRL+A = del=false;    CTRL+D = del=true
                If flagOfPictureModeNotVideo And Not picViewMode = 0 Then
                    Dim cursOrOnPB As Integer
                    For cursOrOnPB = 0 To countOfPicBoxsAt_X_dim * countOfPicBoxsAt_Y_dim - 1
                        If Not picBoxesSavedFileName(cursOrOnPB) = "" Then
                            picBoxesIsChecked(cursOrOnPB) = Not picBoxesIsChecked(cursOrOnPB)
                            If picBoxesIsChecked(cursOrOnPB) Then
                                countOfCheckedPics = countOfCheckedPics + 1
                                picBoxes(cursOrOnPB).SizeMode = PictureBoxSizeMode.Normal
                                picBoxes(cursOrOnPB).BorderStyle = BorderStyle.FixedSingle
                                picBoxes(cursOrOnPB).BackgroundImage = picBoxes(cursOrOnPB).Image
                                picBoxes(cursOrOnPB).Image = My.Resources.select_blue
                                If lngRus Then
                                    StatusL.Text = "Выбран файл: " + picBoxesSavedFileName(cursOrOnPB) + " Всего выбрано: " + countOfCheckedPics.ToString
                                Else
                                    StatusL.Text = "Selected file: " + picBoxesSavedFileName(cursOrOnPB) + " Checked: " + countOfCheckedPics.ToString
                                End If
                                StatusL.BackColor = Color.Empty
                            Else
                                countOfCheckedPics = countOfCheckedPics - 1
                                picBoxes(cursOrOnPB).SizeMode = PictureBoxSizeMode.Zoom
                                picBoxes(cursOrOnPB).BorderStyle = BorderStyle.None
                                picBoxes(cursOrOnPB).Image = picBoxes(cursOrOnPB).BackgroundImage
                                picBoxes(cursOrOnPB).BackgroundImage = Nothing

                                If countOfCheckedPics = 0 Then
                                    StatusL.Text = ""
                                Else
                                    If lngRus Then
                                        StatusL.Text = "Всего выбрано: " + countOfCheckedPics.ToString
                                    Else
                                        StatusL.Text = "Checked: " + countOfCheckedPics.ToString
                                    End If
                                End If
                            End If
                        End If
                    Next cursOrOnPB

                    If e.keycode = Keys.D Then
                        ReadFileOrReState(3)
                    End If
                End If

            End If
        End If

        If ClickM Then
            Dim fd As New FolderBrowserDialog
            fd.SelectedPath = TextBox1.Text
            If Not ClickC Then
                If flagOfPictureModeNotVideo And Not picViewMode = 0 Then
                    If lngRus Then
                        fd.Description = "Укажите каталог переноса файлов: "
                    Else
                        fd.Description = "Select target folder for Moving files: "
                    End If
                Else
                    If lngRus Then
                        fd.Description = "Укажите каталог переноса файла: " + curFileName
                    Else
                        fd.Description = "Select target folder for Moving file: " + curFileName
                    End If
                End If
            Else
                If flagOfPictureModeNotVideo And Not picViewMode = 0 Then
                    If lngRus Then
                        fd.Description = "Укажите каталог копирования файлов: "
                    Else
                        fd.Description = "Select target folder for Copying files: "
                    End If
                Else
                    If lngRus Then
                        fd.Description = "Укажите каталог копирования файла: " + curFileName
                    Else
                        fd.Description = "Select target folder for Copy file: " + curFileName
                    End If
                End If
            End If

            ' Form2's TopMost is lifted during the dialog and restored afterwards, as in
            ' Button1_Click.
            Dim flagTopOfForm2 As Boolean = False
            If Form2.Visible And Form2.TopMost Then
                Form2.TopMost = False
                flagTopOfForm2 = True
            End If
            If fd.ShowDialog = System.Windows.Forms.DialogResult.OK Then


                Dim folderForTargeting As String
                folderForTargeting = fd.SelectedPath
                Dim fileNameHere As String
                Dim fileInfoCurFileName As System.IO.FileInfo
                Dim fileNameThere As String

                Dim actionWithFileFlag As String
                Dim countTiSkipedDimItems As Integer

                ' In a grid, each checked cell whose file still exists is queued with its list
                ' index and the running shift count. No clash check is made, and ActWithFiles
                ' copies and moves with overwrite on, so a file of the same name in the target
                ' folder is replaced. These actions add no undo history.
                If flagOfPictureModeNotVideo And Not picViewMode = 0 Then

                    countTiSkipedDimItems = 0
                    Dim cursOrOnPB As Integer


                    For cursOrOnPB = 0 To countOfPicBoxsAt_X_dim * countOfPicBoxsAt_Y_dim - 1

                        If picBoxesIsChecked(cursOrOnPB) And Not picBoxesSavedFileName(cursOrOnPB) = "" Then
                            fileNameHere = picBoxesSavedFileName(cursOrOnPB)
                            fileInfoCurFileName = My.Computer.FileSystem.GetFileInfo(fileNameHere)
                            If fileInfoCurFileName.Exists Then
                                fileNameThere = fileInfoCurFileName.Name
                                If ClickC Then
                                    actionWithFileFlag = "2"
                                Else
                                    actionWithFileFlag = "3"

                                End If
                                AddFILEIOActionInArrayForThread(fileNameHere, actionWithFileFlag, folderForTargeting + "\" + fileNameThere, picBoxesSavedNumber(cursOrOnPB), , countTiSkipedDimItems)
                                countTiSkipedDimItems = countTiSkipedDimItems + 1
                            End If
                        End If
                    Next cursOrOnPB
                    If flagFilesForThreadActAreAdded Then
                        If Not ClickC Then
                            If lngRus Then
                                StatusL.Text = "Файлы перенесены в каталог: " + folderForTargeting
                            Else
                                StatusL.Text = "Files moved into folder: " + folderForTargeting
                            End If
                            StatusL.BackColor = Color.Lime
                        Else
                            If lngRus Then
                                StatusL.Text = "Файлы скопированы в каталог: " + folderForTargeting
                            Else
                                StatusL.Text = "Files copyed into folder: " + folderForTargeting
                            End If
                            StatusL.BackColor = Color.Yellow
                        End If

                    End If
                Else

                    ' In single view the current file alone is queued, under the same rules.
                    fileNameHere = curFileName
                    fileInfoCurFileName = My.Computer.FileSystem.GetFileInfo(fileNameHere)
                    If fileInfoCurFileName.Exists Then
                        fileNameThere = fileInfoCurFileName.Name
                        If ClickC Then
                            actionWithFileFlag = "2"
                        Else
                            actionWithFileFlag = "3"

                        End If
                        AddFILEIOActionInArrayForThread(fileNameHere, actionWithFileFlag, folderForTargeting + "\" + fileNameThere, curFileNumber)
                        If Not ClickC Then
                            If lngRus Then
                                StatusL.Text = "Файл перенесен в каталог: " + folderForTargeting + "\" + fileNameThere
                            Else
                                StatusL.Text = "File moved into: " + folderForTargeting + "\" + fileNameThere
                            End If
                            StatusL.BackColor = Color.Lime
                        Else
                            If lngRus Then
                                StatusL.Text = "Файл скопирован в каталог: " + folderForTargeting + "\" + fileNameThere
                            Else
                                StatusL.Text = "File copyed into: " + folderForTargeting + "\" + fileNameThere
                            End If

                            StatusL.BackColor = Color.Yellow
                        End If
                    End If
                End If

                flagOfFilesIsMovedNotCopyed = True

                ' When anything is queued, the actions start and the view is redrawn at the
                ' current position.
                If flagFilesForThreadActAreAdded Then
                    GoThread()
                    ReadFileOrReState(99)
                End If

            End If
            Form2.TopMost = flagTopOfForm2
        End If
    End Sub

    ''' <summary>
    ''' Does not test Checked: any change of RadioButton1, checking or unchecking, sets video mode
    ''' and reloads the current file with resize.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        flagOfPictureModeNotVideo = False
        gopictureModeNotVideo()
        ReadFileOrReState(99, True)
    End Sub
    ''' <summary>
    ''' Undoes the latest batch from actOnKeyMoveOrCopy. Moved files are queued to move back from
    ''' their target to their source path, and addMode inserts each source path into the list at
    ''' curFileNumber. Copied files are instead queued for deletion in the target folder. The
    ''' history is emptied afterwards, so a second undo reports that there is nothing to undo.
    ''' </summary>
    Private Sub UndoLastAction()
        If Not historyCountOfActions = 0 Then

            Dim i As Integer

            If flagOfFilesIsMovedNotCopyed Then
                Try

                    If historyCountOfActions = 1 Then
                        If lngRus Then
                            StatusL.Text = "!Ждите. Файл возвращается в каталог: " + historyFromFileName(0)
                        Else
                            StatusL.Text = "!Wait. File back to folder: " + historyFromFileName(0)
                        End If
                    Else
                        If lngRus Then
                            StatusL.Text = "!Ждите. Файлы возвращаются в каталог. Всего: " + historyCountOfActions.ToString
                        Else
                            StatusL.Text = "!Wait. Files back into folders. Count: " + historyCountOfActions.ToString
                        End If
                    End If
                    ' Repaints so the wait message shows before the queuing starts.
                    Refresh()
                    For i = 0 To historyCountOfActions - 1
                        AddFILEIOActionInArrayForThread(historyTargetFileName(i), "3", historyFromFileName(i), curFileNumber, True)
                    Next i
                    If historyCountOfActions = 1 Then
                        If lngRus Then
                            StatusL.Text = "Файл возвращен в каталог: " + historyFromFileName(0)
                        Else
                            StatusL.Text = "File returned into folder: " + historyFromFileName(0)
                        End If
                    Else
                        If lngRus Then
                            StatusL.Text = "Файлы возвращены в каталог. Всего: " + historyCountOfActions.ToString
                        Else
                            StatusL.Text = "Files returned into folder. Count: " + historyCountOfActions.ToString
                        End If
                    End If
                    ' Mode 98 redisplays before GoThread below starts the queued moves, so the
                    ' reinserted path may not exist yet; mode 98 reports such a failure in Label3
                    ' instead.
                    ReadFileOrReState(98)
                    StatusL.BackColor = Color.Yellow
                Catch ex As Exception
                    MsgBox("ERR8: " + ex.Message)
                End Try

            Else
                Try
                    ' For copies, addMode puts the source path back only when it is not already in
                    ' the list, and it is still there when flagToExcludeCopyedFiles was off.
                    For i = 0 To historyCountOfActions - 1
                        AddFILEIOActionInArrayForThread(historyTargetFileName(i), "1", historyFromFileName(i), curFileNumber, True)
                    Next i
                    If historyCountOfActions = 1 Then
                        If lngRus Then
                            StatusL.Text = "Файл удален в каталоге получателе: " + historyTargetFileName(0)
                        Else
                            StatusL.Text = "File deleted in target folder: " + historyTargetFileName(0)
                        End If
                    Else
                        If lngRus Then
                            StatusL.Text = "Файлы в каталоге получателе удалены. Всего: " + historyCountOfActions.ToString
                        Else
                            StatusL.Text = "Files in target filder are deleted. Count: " + historyCountOfActions.ToString
                        End If
                    End If
                    StatusL.BackColor = coloRed
                Catch ex As Exception
                    MsgBox("ERR9: " + ex.Message)
                End Try
            End If
            If flagFilesForThreadActAreAdded Then
                GoThread()
                ReadFileOrReState(99)
            End If
            historyCountOfActions = 0
        Else
            If lngRus Then
                StatusL.Text = "! Нет истории о переносе"
            Else
                StatusL.Text = "! No history about moved/copyed files"
            End If
            StatusL.BackColor = coloRed

        End If
    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ReadFileOrReState(3)
    End Sub

    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        mouseUse(e)
    End Sub

    Private Sub Form1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        mouseUse(e)
    End Sub

    ''' <summary>
    ''' Moves or copies the current file, or in a grid the checked cells, to the folder set for the
    ''' digit key; moveSec 10 is shown as key 0. A key with no folder set only reports that in the
    ''' status bar.
    ''' </summary>
    Private Sub actOnKeyMoveOrCopy(ByVal moveSec As Integer)

        Dim folderForTargeting As String
        Dim textKey As String
        folderForTargeting = moveOnKey(moveSec)
        textKey = moveSec.ToString
        If textKey = "10" Then textKey = "0"
        If folderForTargeting = "" Then
            If lngRus Then
                StatusL.Text = "! Нет каталога-получателя для клавиши #" + textKey
            Else
                StatusL.Text = "! No dest folder set with key #" + textKey
            End If
            StatusL.BackColor = coloRed
            Exit Sub
        End If

        ' A current file is required even in grid view.
        If Not curFileName = "" Then
            ' A new batch: the history restarts, and repeatForAllMatches is cleared, so
            ' MoveOrCopyAction reuses lastExistAction only if the flag is set again during this
            ' batch.
            historyCountOfActions = 0

            Dim countTiSkipedDimItems As Integer = 0
            repeatForAllMatches = False
            If Not flagOfPictureModeNotVideo Or picViewMode = 0 Then
                ' In move mode the shown picture or media is released before the move is queued.
                If Not copyMode Then
                    If flagOfPictureModeNotVideo Then
                        killPicture()
                    Else
                        videoBox1.URL = Nothing

                    End If
                End If
                MoveOrCopyAction(curFileName, folderForTargeting, textKey, moveSec, curFileNumber, countTiSkipedDimItems)
            Else
                ' Holding Ctrl acts on every filled cell; otherwise only the checked cells are
                ' used.
                Dim CTRLinLoop As Boolean = False
                If GetAsyncKeyState(Keys.ControlKey) Then
                    CTRLinLoop = True
                End If

                Dim i As Integer
                For i = 0 To countOfPicBoxsAt_X_dim * countOfPicBoxsAt_Y_dim - 1

                    If (CTRLinLoop Or picBoxesIsChecked(i)) And Not picBoxesSavedFileName(i) = "" Then
                        With picBoxes(i)


                            .Image = Nothing
                            .BackgroundImage = Nothing
                            .BorderStyle = BorderStyle.None
                            .SizeMode = PictureBoxSizeMode.Zoom
                        End With

                        MoveOrCopyAction(picBoxesSavedFileName(i), folderForTargeting, textKey, moveSec, picBoxesSavedNumber(i), countTiSkipedDimItems)
                        ' countTiSkipedDimItems counts the files queued so far in this pass and is passed
                        ' on as the list-index shift for later removals.
                        countTiSkipedDimItems = countTiSkipedDimItems + 1

                        picBoxesIsChecked(i) = False
                    End If

                Next i
            End If
            If flagFilesForThreadActAreAdded Then
                GoThread()
                ReadFileOrReState(99)
            End If
        Else
            If lngRus Then
                StatusL.Text = "! Нет файла "
            Else
                StatusL.Text = "! No file"
            End If
            StatusL.BackColor = coloRed
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Works through the action queue in order, from the read position to the write position. "1"
    ''' deletes, to the recycle bin when flagDeleteToRecycle is set; "2" copies and "3" moves, both
    ''' overwriting an existing target. A row's action code is cleared after it succeeds. A failed
    ''' row is passed over and its message collected, and all messages are shown together at the
    ''' end.
    ''' </summary>
    Private Sub ActWithFiles()
        If flagFilesForThreadActAreAdded Then
            Dim errorFlag As Boolean = False
            Dim errorText As String = ""
            ' This local curFileName hides the field of the same name.
            Dim curFileName As String
            Do While Not curPositionInArrayForThread = countOfFilesReadyForThreadAction

                curFileName = arrayOfFileActions(curPositionInArrayForThread, 0)
                Try
                    Select Case arrayOfFileActions(curPositionInArrayForThread, 1)
                        Case "1"
                            ' Before a delete or move, any stacked box showing the file lets go of
                            ' it.
                            MayDisposeThis(curFileName)
                            My.Application.Log.WriteEntry(" trydel: " + curFileName)
                            If flagDeleteToRecycle Then
                                ' Mono's My.Computer.FileSystem.DeleteFile with these options
                                ' calls its folder delete; the shared one it hands on to works.
                                FileIO.FileSystem.DeleteFile(curFileName, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                            Else
                                My.Computer.FileSystem.DeleteFile(curFileName)
                            End If
                        Case "2"
                            My.Application.Log.WriteEntry(" trycopy: " + curFileName)
                            My.Computer.FileSystem.CopyFile(curFileName, arrayOfFileActions(curPositionInArrayForThread, 2), True)
                        Case "3"
                            MayDisposeThis(curFileName)
                            My.Application.Log.WriteEntry(" trymove: " + curFileName)
                            My.Computer.FileSystem.MoveFile(curFileName, arrayOfFileActions(curPositionInArrayForThread, 2), True)
                    End Select
                    arrayOfFileActions(curPositionInArrayForThread, 1) = Nothing
                Catch ex As Exception
                    errorFlag = True
                    errorText = errorText + ex.Message
                End Try
                curPositionInArrayForThread = curPositionInArrayForThread + 1
                If curPositionInArrayForThread > 9999 Then
                    curPositionInArrayForThread = 0
                End If
            Loop

            ' The flag is cleared only when no rows were added while the loop was finishing.
            If curPositionInArrayForThread = countOfFilesReadyForThreadAction Then
                flagFilesForThreadActAreAdded = False
            End If
            If errorFlag Then
                If useThreadsForActions Then
                    MsgBox("Error while thread processing files: " + errorText)
                Else
                    MsgBox("Error while processing files: " + errorText)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties the first of the three stacked boxes, checked in order 1, 2, 3, whose recorded path
    ''' matches sourceFileName. Its shown and decoded images are disposed and its ready flag is
    ''' cleared. Only one box is handled per call.
    ''' </summary>
    Private Sub MayDisposeThis(ByVal sourceFileName As Object)
        If fileNameOfPictureBox1 = sourceFileName Then
            If Not PictureBox1.Image Is Nothing Then
                PictureBox1.Image.Dispose()
                PictureBox1.Image = Nothing
            End If
            If Not imageForPictureBox1 Is Nothing Then
                imageForPictureBox1.Dispose()
                imageForPictureBox1 = Nothing
            End If
            flagPictureBox1Ready = False
            PictureBox1.ImageLocation = ""
            PictureBox1.Refresh()
        ElseIf fileNameOfPictureBox2 = sourceFileName Then
            If Not PictureBox2.Image Is Nothing Then
                PictureBox2.Image.Dispose()
                PictureBox2.Image = Nothing
            End If
            If Not imageForPictureBox2 Is Nothing Then
                imageForPictureBox2.Dispose()
                imageForPictureBox2 = Nothing
            End If
            flagPictureBox2Ready = False
            PictureBox2.ImageLocation = ""
            PictureBox2.Refresh()
        ElseIf fileNameOfPictureBox3 = sourceFileName Then
            If Not PictureBox3.Image Is Nothing Then
                PictureBox3.Image.Dispose()
                PictureBox3.Image = Nothing
            End If
            If Not imageForPictureBox3 Is Nothing Then
                imageForPictureBox3.Dispose()
                imageForPictureBox3 = Nothing
            End If
            flagPictureBox3Ready = False
            PictureBox3.ImageLocation = ""
            PictureBox3.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' Queues a move or copy of one file into folderForTargeting and records it for undo, settling
    ''' any name clash first. Returns 0 when nothing was queued or the source was deleted, 1 for a
    ''' queued copy and 99 for a queued move. A target path equal to the source does nothing.
    ''' </summary>
    Private Function MoveOrCopyAction(ByVal curFileNameSource As String, ByVal folderForTargeting As String, ByVal textKey As String, ByVal moveSec As Integer, ByVal curFileNumberHere As Integer, Optional ByVal countTiSkipedDimItems As Integer = 0) As Integer

        Dim fileNameThere As String
        Dim existAction As Integer = 0

        Dim curFileNameSourceFSize As Long

        Dim fileInfoCurSourceFileName As System.IO.FileInfo
        ' The source size is read up front for the same-size comparisons made under overWriteMode
        ' 3 and 4.
        fileInfoCurSourceFileName = My.Computer.FileSystem.GetFileInfo(curFileNameSource)
        curFileNameSourceFSize = fileInfoCurSourceFileName.Length

        fileNameThere = folderForTargeting + "\" + fileInfoCurSourceFileName.Name
        If Not curFileNameSource = fileNameThere Then

            fileInfoCurSourceFileName = My.Computer.FileSystem.GetFileInfo(fileNameThere)
            Dim newExistFlag As Integer = 0
            ' A clash is settled by overWriteMode. 0 asks, 1 overwrites and 2 renames. 3 deletes
            ' the source when both files have the same size and renames otherwise; 4 deletes the
            ' source on the same size and asks otherwise.
            If fileInfoCurSourceFileName.Exists Then
                Dim overWriteModeHere As Integer = overWriteMode
                Select Case overWriteModeHere
                    Case 4
                        If fileInfoCurSourceFileName.Length = curFileNameSourceFSize Then
                            newExistFlag = 5
                        Else
                            overWriteModeHere = 0
                        End If
                End Select
                Select Case overWriteModeHere
                    Case 0
                        ' While repeatForAllMatches is set and an earlier answer exists, that
                        ' answer is reused without asking.
                        If repeatForAllMatches And Not lastExistAction = 0 Then
                            newExistFlag = lastExistAction
                        Else
                            ' The dialog's paths are passed through nowSource and nowDest. Form3's
                            ' result maps to 1 skip (Cancel or any other result), 2 overwrite
                            ' (OK), 3 rename (Retry), 4 use nowDest as the target (Ignore), 5
                            ' delete the source (Abort), or the previous answer (Yes).
                            nowSource = curFileNameSource
                            nowDest = fileNameThere


                            Dim flagTopOfForm2 As Boolean = False
                            If Form2.Visible And Form2.TopMost Then
                                Form2.TopMost = False
                                flagTopOfForm2 = True
                            End If

                            Form3.ShowDialog(Me)
                            Select Case Form3.DialogResult
                                Case Windows.Forms.DialogResult.Cancel
                                    newExistFlag = 1
                                Case Windows.Forms.DialogResult.OK
                                    newExistFlag = 2
                                Case Windows.Forms.DialogResult.Retry
                                    newExistFlag = 3
                                Case Windows.Forms.DialogResult.Ignore
                                    fileNameThere = nowDest
                                    newExistFlag = 4
                                Case Windows.Forms.DialogResult.Abort
                                    newExistFlag = 5

                                Case Windows.Forms.DialogResult.Yes
                                    newExistFlag = lastExistAction
                                Case Else
                                    newExistFlag = 1
                            End Select
                            Form2.TopMost = flagTopOfForm2


                        End If
                    Case 1 '= Overwrite
                        newExistFlag = 2 'Overwrite
                    Case 2
                        newExistFlag = 3 'Rename
                    Case 3
                        If fileInfoCurSourceFileName.Length = curFileNameSourceFSize Then
                            newExistFlag = 5 'delete
                        Else
                            newExistFlag = 3 'rename
                        End If

                End Select
                ' The answer is kept for reuse by later clashes.
                lastExistAction = newExistFlag
                ' Deleting the source goes through the same queue and list update. The flag is
                ' then set to 1, so nothing is moved or copied below.
                If newExistFlag = 5 Then
                    AddFILEIOActionInArrayForThread(curFileNameSource, "1", , curFileNumberHere, , countTiSkipedDimItems)
                    newExistFlag = 1
                    If lngRus Then
                        StatusL.Text = "Файл удален (#" + textKey + "): " + curFileNameSource
                    Else
                        StatusL.Text = "File deleted (#" + textKey + "): " + curFileNameSource
                    End If
                    existAction = 0
                    StatusL.BackColor = coloRed
                ElseIf newExistFlag = 3 Then
                    Dim fileExt As String
                    fileExt = fileInfoCurSourceFileName.Extension
                    Dim fileNameShort As String
                    Dim fileNameWithExt As String = fileInfoCurSourceFileName.Name
                    fileNameShort = fileNameWithExt.Substring(0, Len(fileNameWithExt) - Len(fileExt))
                    Dim fileComplect As Integer
                    For fileComplect = 0 To 9999
                        fileNameThere = folderForTargeting + "\" + fileNameShort + fileComplect.ToString + fileExt
                        fileInfoCurSourceFileName = My.Computer.FileSystem.GetFileInfo(fileNameThere)
                        If Not fileInfoCurSourceFileName.Exists Then
                            Exit For
                        End If
                    Next fileComplect
                End If
            End If

            ' Any answer but 1 queues the file: to a free target, over the existing one, to a
            ' renamed target or to the dialog's path.
            If Not newExistFlag = 1 Then
                historyCountOfActions = historyCountOfActions + 1
                historyFromFileName(historyCountOfActions - 1) = curFileNameSource

                If copyMode Then

                    AddFILEIOActionInArrayForThread(curFileNameSource, "2", fileNameThere, curFileNumberHere, , countTiSkipedDimItems)
                    If lngRus Then
                        StatusL.Text = "Файл скопирован (#" + textKey + ") в каталог " + fileNameThere
                    Else
                        StatusL.Text = "File copyed (#" + textKey + ") to " + fileNameThere
                    End If
                    existAction = 1
                    flagOfFilesIsMovedNotCopyed = False
                Else

                    AddFILEIOActionInArrayForThread(curFileNameSource, "3", fileNameThere, curFileNumberHere, , countTiSkipedDimItems)
                    If lngRus Then
                        StatusL.Text = "Файл перенесен (#" + textKey + ") в каталог " + fileNameThere
                    Else
                        StatusL.Text = "File moved (#" + textKey + ") to " + fileNameThere
                    End If

                    existAction = 99
                    flagOfFilesIsMovedNotCopyed = True
                End If
                ' The status bar takes the colour set for this key in Form1_Load.
                StatusL.BackColor = colorsOfFolderArray(moveSec)

                historyTargetFileName(historyCountOfActions - 1) = fileNameThere
            End If
        End If
        Return existAction
    End Function

    Private Sub FirstRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstRun.Click
        FirstRun.Visible = False
    End Sub

    Private Sub RuEn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RuEn.Click
        If lngRus Then
            lngRus = False
        Else
            lngRus = True
        End If
        lngCh()
    End Sub
    ''' <summary>
    ''' Sets every visible text for the chosen language; only the texts change.
    ''' </summary>
    Private Sub lngCh()
        StatusL.Text = ""
        If lngRus Then
            Me.Text = "Быстрый сортировщик изображений/видео/аудио от sorter.author@mail.example v" + myVerNum
            Label1.Text = "Каталог:"
            Label4.Text = "Режим:"
            Button2.Text = "предыдущий(PgUp)"
            Button3.Text = "следущий(PgDn)"
            Button4.Text = "Удалить(del)"
            Button5.Text = "таблица получателей (F2)"
            Button6.Text = "Возвр.(F12)"
            Button1.Text = "Обзор.."
            FirstRun.Text = " Програма для быстрого переноса/копирования файлов по папкам." & vbLf & vbLf &
                "Сначала заполните таблицу каталогов-получателей по клавишам 1,2,3.. - 0 и настройте поведение программы. " & vbLf &
                "Затем укажите каталог-источник для сортировки (Обзор). " & vbLf &
                "Режим PIC позволяет быстро сортировать только картинки (R, T -поворот). " & vbLf &
                "Режим VID позволяет сортировать картинки, видео, аудиофайлы. " & vbLf &
                "Продвигайтесь по файлам с помощью PgDn/PgUp или скролла мыши. " & vbLf &
                "Или за счет переноса/копирования по папкам клавишами (1,2,3.. - 0). Или за счет удаления текущего файла (del). " & vbLf &
                "Окно таблицы можно закрепить и щелкать мышью по колонке с цифрой. " & vbLf &
                "(U) -вернуть последный перенесенный файл (удалить скопированный). " & vbLf &
                "Другие клавиши: H -на начало; E -в конец; V -размер; W -10; S +10; Q -100; X +100; Ctrl+M,C -перенос,копирование. Для таблиц: Ctrl+A -выбрать все; Ctrl+D -все удалить, Ctrl+Клавиша - перенести/скопировать для всех." & vbLf & vbLf &
                " Щелкните на этот текст (F1) для того, чтобы он исчез."
            RuEn.Text = "EN"
        Else
            RuEn.Text = "RU"
            lngRus = False
            Me.Text = "Fast Image/Video/Audio Sorter by sorter.author@mail.example v" + myVerNum
            Label1.Text = "Folder:"
            Label4.Text = "Mode:"
            Button2.Text = "(P)revios"
            Button3.Text = "(N)ext"
            Button4.Text = "(D)elete"
            Button5.Text = "target folders table (F2)"
            Button6.Text = "(U)ndo"
            Button1.Text = "Browse.."
            FirstRun.Text = " Program for fast image, video and audio sorting." & vbLf & vbLf &
                "First fill table of target foldrers over the keys: 1,2,3.. - 0 and adjust the behavior of the program. " & vbLf &
                "Then select the source folder for sorting (review).. " & vbLf &
                "PIC mode allows you to quickly sort the pictures only (P, T - rotation). " & vbLf &
                "VID Mode allows you to sort pictures, video and audio files. " & vbLf &
                "Go with files by PgDn/PgUp keys or scrolling mouse. " & vbLf &
                "Or by move/copy files into target folders by keys (1,2.. - 0). Or by deleting files (del key). " & vbLf &
                "The window with table can be attached. Click on a column with the number.. " & vbLf &
                "Press (U)ndo last moved action (delete copying file). " & vbLf & vbLf &
                "Another keys: H -at start; E -at end; V -size; W -10; S +10; Q -100; X +100; Ctrl+M,C -moving,copying. For table^ Ctrl+A -select all; Ctrl+D -delete all, Ctrl+Key -move/copy for all." & vbLf & vbLf &
                "Donate $1 at Z000000000000 and i add any feature, what you need." & vbLf & vbLf &
                " Click on this text (F1) for hide it."
        End If
    End Sub

    ''' <summary>
    ''' Picture mode always starts in single view, whatever grid was shown before.
    ''' </summary>
    Private Sub RadioButtonPicVid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonPicVid.CheckedChanged
        flagOfPictureModeNotVideo = True
        picViewMode = 0
        gopictureModeNotVideo()
        ReadFileOrReState(99, True)
    End Sub

    ''' <summary>
    ''' Rereads the folder from its first file, rebuilds the grid cells for the current size and
    ''' redraws with resize.
    ''' </summary>
    Private Sub butI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butI.Click
        If Not folderOfFiles = "" Then
            ReadFileOrReState(0, True)
            PicViewModeCh()
            ReadFileOrReState(99, True)
        Else
            If lngRus Then
                MsgBox("Укажите каталог с несортированными файлами..")
            Else
                MsgBox("Select the folder with unsorted files..")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Public entry for digit actions. 0 deletes the current file or, in a grid, the checked cells;
    ''' 1 to 10 act as the digit keys, 10 being key 0.
    ''' </summary>
    Public Sub doKey(ByVal keyIndex)

        If keyIndex = 0 Then
            ReadFileOrReState(3)
        Else
            actOnKeyMoveOrCopy(keyIndex)
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        UndoLastAction()
    End Sub

    ''' <summary>
    ''' Single view shows the size combo and brings Panel3 forward. Grid view hides the combo and
    ''' brings Panel2 forward. Unless notclearcontrols is set, it also replaces Panel2's controls
    ''' with one new box per cell. New cells get their size and position from a later redraw with
    ''' resizeToo.
    ''' </summary>
    Private Sub PicViewModeCh(Optional ByVal notclearcontrols As Boolean = False)
        If picViewMode = 0 Then
            ComboBox4.Visible = True
            Panel3.BringToFront()

            ComboBox1.Text = "1x1"
            ComboBox2.Text = "1"
            ComboBox3.Text = "1"

        Else
            ComboBox4.Visible = False
            Panel2.BringToFront()
            If Not notclearcontrols Then
                Panel2.Controls.Clear()
                Dim countOfPicBox_X_dimIndex As Integer
                Dim cursOrOnPB As Integer
                For countOfPicBox_X_dimIndex = 0 To countOfPicBoxsAt_X_dim - 1
                    Dim countOfPicBox_Y_dimIndex As Integer
                    For countOfPicBox_Y_dimIndex = 0 To countOfPicBoxsAt_Y_dim - 1
                        cursOrOnPB = countOfPicBox_X_dimIndex * countOfPicBoxsAt_Y_dim + countOfPicBox_Y_dimIndex
                        picBoxes(cursOrOnPB) = New PictureBox()
                        picBoxes(cursOrOnPB).SizeMode = PictureBoxSizeMode.Zoom
                        picBoxes(cursOrOnPB).InitialImage = My.Resources.wait
                        picBoxes(cursOrOnPB).ErrorImage = My.Resources.file_not_support
                        picBoxes(cursOrOnPB).BackgroundImageLayout = ImageLayout.Zoom
                        ' The name "P" plus the index is how the mouse handlers find the cell:
                        ' MouseEnterPB and mouseUsePB parse the digits after "P" back into the
                        ' index. "P14" is column 4, row 2 of a 5x3 grid.
                        picBoxes(cursOrOnPB).Name = "P" + cursOrOnPB.ToString
                        Panel2.Controls.Add(picBoxes(cursOrOnPB))
                        AddHandler picBoxes(cursOrOnPB).Click, AddressOf pictureBoxes_click
                        AddHandler picBoxes(cursOrOnPB).MouseEnter, AddressOf pictureBoxes_MouseEnter
                        AddHandler picBoxes(cursOrOnPB).DoubleClick, AddressOf pictureBoxes_doubleclick

                    Next
                Next

            End If
        End If
    End Sub

    Private Sub pictureBoxes_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim curPictureBox As PictureBox
        curPictureBox = sender
        MouseEnterPB(e, curPictureBox)
    End Sub
    ''' <summary>
    ''' With Shift held, each cell the pointer enters has its check inverted, so a Shift sweep
    ''' across the grid checks every cell it passes over.
    ''' </summary>
    Private Sub MouseEnterPB(ByVal e, ByVal curPictureBox)
        If GetAsyncKeyState(Keys.ShiftKey) Then
            Dim cursOrOnP As Integer
            cursOrOnP = Integer.Parse(curPictureBox.Name.Substring(1))

            CheckPicsBox(cursOrOnP, curPictureBox)
        End If
    End Sub
    Private Sub pictureBoxes_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim curPictureBox As PictureBox
        curPictureBox = sender
        mouseUsePB(e, curPictureBox, False)

    End Sub
    ''' <summary>
    ''' Empty cells are ignored. Checking moves the picture into BackgroundImage, which keeps the
    ''' zoom layout, and puts the select_blue overlay in Image at normal size with a border;
    ''' unchecking moves the picture back. This is why the R and T keys rotate the BackgroundImage
    ''' of checked cells.
    ''' </summary>
    Private Sub CheckPicsBox(ByVal cursOrOnP, ByVal curPictureBox)
        If Not picBoxesSavedFileName(cursOrOnP) = "" Then
            picBoxesIsChecked(cursOrOnP) = Not picBoxesIsChecked(cursOrOnP)
            If picBoxesIsChecked(cursOrOnP) Then
                countOfCheckedPics = countOfCheckedPics + 1
                curPictureBox.SizeMode = PictureBoxSizeMode.Normal
                curPictureBox.BorderStyle = BorderStyle.FixedSingle
                curPictureBox.BackgroundImage = curPictureBox.Image
                curPictureBox.Image = My.Resources.select_blue
                If lngRus Then
                    StatusL.Text = "Выбран файл: " + picBoxesSavedFileName(cursOrOnP) + " Всего выбрано: " + countOfCheckedPics.ToString
                Else
                    StatusL.Text = "Selected file: " + picBoxesSavedFileName(cursOrOnP) + " Checked: " + countOfCheckedPics.ToString
                End If
                StatusL.BackColor = Color.Empty
            Else
                countOfCheckedPics = countOfCheckedPics - 1
                curPictureBox.SizeMode = PictureBoxSizeMode.Zoom
                curPictureBox.BorderStyle = BorderStyle.None
                curPictureBox.Image = curPictureBox.BackgroundImage
                curPictureBox.BackgroundImage = Nothing

                If countOfCheckedPics = 0 Then
                    StatusL.Text = ""
                Else
                    If lngRus Then
                        StatusL.Text = "Всего выбрано: " + countOfCheckedPics.ToString
                    Else
                        StatusL.Text = "Checked: " + countOfCheckedPics.ToString
                    End If
                End If
            End If
        End If

    End Sub
    Private Sub pictureBoxes_doubleclick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim curPictureBox As PictureBox
        curPictureBox = sender
        mouseUsePB(e, curPictureBox, True)

    End Sub
    ''' <summary>
    ''' A double-click, or a click with the middle or an extra button, opens that cell in single
    ''' view and saves the page start and grid size for LikeMiddle. Any other click toggles the
    ''' cell's check.
    ''' </summary>
    Private Sub mouseUsePB(ByVal e, ByVal curPictureBox, ByVal thisLikeMiddle)
        Dim cursOrOnP As Integer
        cursOrOnP = Integer.Parse(curPictureBox.Name.Substring(1))
        If thisLikeMiddle Or (e.delta = 0 And (e.button = Windows.Forms.MouseButtons.Middle Or e.button = Windows.Forms.MouseButtons.XButton1 Or e.button = Windows.Forms.MouseButtons.XButton2)) Then
            numberWasFirstOnLastViewChange = curFileNumber
            numberOf_X_lastDimViewChange = countOfPicBoxsAt_X_dim
            numberOf_Y_lastDimViewChange = countOfPicBoxsAt_Y_dim
            curFileNumber = picBoxesSavedNumber(cursOrOnP)
            picViewMode = 0
            PicViewModeCh()
            ReadFileOrReState(99, True)
            countOfCheckedPics = 0
        Else
            CheckPicsBox(cursOrOnP, curPictureBox)
        End If
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mouseUse(e)
    End Sub
    ''' <summary>
    ''' With flag2dimBoxRule the preset combo sets the size: entries 0 to 4 give 1x1, 3x2, 6x4, 9x6
    ''' and 12x8. Otherwise the columns and rows are the selected entries of ComboBox2 and ComboBox3
    ''' plus one, so entries 4 and 2 give 5x3. In both cases 1x1 means single view and any other
    ''' size a grid.
    ''' </summary>
    Private Sub SelectPicViewDimension(ByVal flag2dimBoxRule)

        If flag2dimBoxRule Then
            Select Case ComboBox1.SelectedIndex
                Case 0
                    countOfPicBoxsAt_X_dim = 1
                    countOfPicBoxsAt_Y_dim = 1
                    picViewMode = 0
                Case 1
                    countOfPicBoxsAt_X_dim = 3
                    countOfPicBoxsAt_Y_dim = 2
                    picViewMode = 1
                Case 2
                    countOfPicBoxsAt_X_dim = 6
                    countOfPicBoxsAt_Y_dim = 4
                    picViewMode = 1
                Case 3
                    countOfPicBoxsAt_X_dim = 9
                    countOfPicBoxsAt_Y_dim = 6
                    picViewMode = 1
                Case 4
                    countOfPicBoxsAt_X_dim = 12
                    countOfPicBoxsAt_Y_dim = 8
                    picViewMode = 1
            End Select
            ComboBox2.Text = countOfPicBoxsAt_X_dim.ToString
            ComboBox3.Text = countOfPicBoxsAt_Y_dim.ToString
        Else
            countOfPicBoxsAt_X_dim = ComboBox2.SelectedIndex + 1
            countOfPicBoxsAt_Y_dim = ComboBox3.SelectedIndex + 1
            If countOfPicBoxsAt_Y_dim = 1 And countOfPicBoxsAt_X_dim = 1 Then
                picViewMode = 0
            Else
                picViewMode = 1
            End If
        End If
        ComboBox1.Text = countOfPicBoxsAt_X_dim.ToString + "x" + countOfPicBoxsAt_Y_dim.ToString

    End Sub

    ''' <summary>
    ''' A new size builds fresh cells and redraws with resize. Focus then goes to Button3, so the
    ''' combo box does not keep the keyboard.
    ''' </summary>
    Private Sub ComboBox1_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectionChangeCommitted
        SelectPicViewDimension(True)
        PicViewModeCh()
        ReadFileOrReState(99, True)
        Button3.Focus()
    End Sub


    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        mouseUse(e)
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        mouseUse(e)
    End Sub

    Private Sub PictureBox2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseWheel
        mouseUse(e)
    End Sub

    Private Sub PictureBox3_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox3.MouseWheel
        mouseUse(e)
    End Sub

    Private Sub PictureBox1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        mouseUse(e)
    End Sub

    Private Sub PictureBox1_MouseWheel1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel
        mouseUse(e)
    End Sub

    ''' <summary>
    ''' Key handling by the form comes back when the mask box loses focus.
    ''' </summary>
    Private Sub FileMaskText_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileMaskText.Leave
        Me.KeyPreview = True
    End Sub

    Private Sub FileMaskText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMaskText.TextChanged
    End Sub

    ''' <summary>
    ''' A changed mask rereads the folder and shows its first file; an unchanged mask does nothing.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If Not curFilesMask = FileMaskText.Text Then
            curFilesMask = FileMaskText.Text
            ReadFileOrReState(0, False, False, False)
            ReadFileOrReState(99, False, False, False)
        End If
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub ComboBox3_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectionChangeCommitted
        SelectPicViewDimension(False)
        PicViewModeCh()
        ReadFileOrReState(99, True)
        Button3.Focus()
    End Sub

    Private Sub ComboBox2_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectionChangeCommitted
        SelectPicViewDimension(False)
        PicViewModeCh()
        ReadFileOrReState(99, True)
        Button3.Focus()
    End Sub

    ''' <summary>
    ''' KeyPreview is off while the mask box has focus, so letters and digits typed there reach the
    ''' box instead of triggering navigation, deletion or moves through Form1_KeyDown.
    ''' </summary>
    Private Sub FileMaskText_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileMaskText.Enter
        Me.KeyPreview = False
    End Sub

    ''' <summary>
    ''' Enter in the mask box restores the form's key handling, moves focus away and applies the
    ''' mask as Button7 does.
    ''' </summary>
    Private Sub FileMaskText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FileMaskText.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.KeyPreview = True
            Button3.Focus()

            If Not curFilesMask = FileMaskText.Text Then
                curFilesMask = FileMaskText.Text
                ReadFileOrReState(0, False, False, False)
                ReadFileOrReState(99, False, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Size modes apply only in single view.
    ''' </summary>
    Private Sub ComboBox4_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectionChangeCommitted
        If picViewMode = 0 Then
            curSizeMode = ComboBox4.SelectedIndex
            ChangeSizeMode()
        End If
    End Sub

    Private Sub FirstRun_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstRun.DoubleClick
        mouseUse(e, True)
    End Sub

    Private Sub PictureBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.DoubleClick
        mouseUse(e, True)
    End Sub

    Private Sub PictureBox3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.DoubleClick
        mouseUse(e, True)
    End Sub


End Class
