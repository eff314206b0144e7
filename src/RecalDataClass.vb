' Keeps one shared in-memory list of calibration points, each an applied and an indicated
' pressure, plus a full-scale pressure, all reached through Instance. Points come from a text file
' chosen in a dialog, from a named file in the start-up folder, or from single adds, and are then
' read, updated or deleted by their 1-based point number. The file layout has the full-scale value
' on its first line and "applied,indicated" on each later line. SaveDataToFile writes that same
' layout back. numDataPoints and data are kept in step: entries 0 to numDataPoints-1 are the live
' points, and entry i has PointNum i+1. Errors are shown in a message box and reported as a False
' return.
Imports System.IO

Public Class RecalDataClass
    ''' <summary>
    ''' One calibration point, where PointNum is its 1-based position in the list.
    ''' </summary>
    Public Structure RecalData
        Dim PointNum As Integer
        Dim Applied As Double
        Dim Indicated As Double
    End Structure

#Region "Private Members for Singleton design pattern"

    ''' <summary>
    ''' Private so that only Instance can create the object.
    ''' </summary>
    Private Sub New()
        ' singleton so need to hide initialisation of the object
    End Sub

    ''' <summary>
    ''' Created on the first read of Instance and then shared by every caller.
    ''' </summary>
    Private Shared singleInstance As RecalDataClass

#End Region

    ''' <summary>
    ''' Count of live entries in data; data may hold more entries than this, for example after
    ''' ClearData.
    ''' </summary>
    Private numDataPoints As Integer = 0
    ''' <summary>
    ''' Set only by the two load methods from a file's first line; stays 0 until one of them runs.
    ''' </summary>
    Private fullScale As Double = 0
    Private data() As RecalData

    ' operations

#Region "Public Members"

    ''' <summary>
    ''' Asks for a file, then replaces fullScale and the point list with its contents; the chosen
    ''' folder is remembered in the settings for the next dialog.
    ''' </summary>
    Public Function LoadDataFromFile() As Boolean

        Dim ln As String
        Dim splitLn() As String
        Dim dblVal() As Double
        Dim listIdx As Integer
        Dim lineNum As Integer = 1
        Dim fileName As String
        Dim fileData As IO.StreamReader
        Dim openDialog As OpenFileDialog

        Dim indx As Integer

        ReDim dblVal(1)
        openDialog = New OpenFileDialog

        openDialog.CheckFileExists = True
        openDialog.CheckPathExists = True

        If My.Settings.LoadFilePath = "" Then
            openDialog.InitialDirectory = AppPath()
        Else
            openDialog.InitialDirectory = My.Settings.LoadFilePath
        End If

        If openDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The folder is saved only after OK, so a cancelled dialog leaves the remembered
            ' folder unchanged.
            My.Settings.LoadFilePath = Path.GetDirectoryName(openDialog.FileName)
            My.Settings.Save()
            fileName = openDialog.FileName
            fileData = New IO.StreamReader(fileName)
        Else
            Return False
        End If

        If fileData.EndOfStream Then
            MsgBox("Specified file is empty.")
            fileData.Close()
            Return False
        Else
            ln = fileData.ReadLine()
            ' TryParse writes straight into fullScale, so a bad first line still overwrites it
            ' (with 0).
            If Not (Double.TryParse(ln, fullScale)) Then
                MsgBox("Numeric value expected in file, line " + lineNum.ToString)
                fileData.Close()
                Return False
            End If
        End If

        ' Restarting the count means each ReDim Preserve below resizes data to fit only the newly
        ' read points.
        numDataPoints = 0

        Do While Not fileData.EndOfStream
            ln = fileData.ReadLine()
            lineNum += 1

            ' A blank line has no comma, so a trailing empty line also stops the load here.
            If Not ln.Contains(",") Then
                MsgBox("Improperly formatted data in file, line " + lineNum.ToString())
                fileData.Close()
                Return False
            End If

            splitLn = ln.Split(",")
            For indx = 0 To 1
                ' Only the first two fields are used: "100,98.5,x" gives Applied 100 and Indicated
                ' 98.5.
                If Not (Double.TryParse(splitLn(indx), dblVal(indx))) Then
                    MsgBox("Numeric value expected in file, line " + lineNum.ToString)
                    fileData.Close()
                    Return False
                End If
            Next

            ReDim Preserve data(numDataPoints)

            listIdx = numDataPoints
            data(listIdx).PointNum = numDataPoints + 1
            data(listIdx).Applied = dblVal(0)
            data(listIdx).Indicated = dblVal(1)
            numDataPoints += 1
        Loop

        fileData.Close()
        Return True

    End Function

    ''' <summary>
    ''' Writes the points in the same layout that the load methods read. The first line is taken
    ''' from the main form's full-scale text box as typed, not from fullScale.
    ''' </summary>
    Public Function SaveDataToFile() As Boolean

        Dim fileName As String
        Dim fileData As IO.StreamWriter
        Dim saveDialog As SaveFileDialog
        Dim i As Integer

        saveDialog = New SaveFileDialog

        ' With no points, no dialog is shown and nothing is written.
        If numDataPoints > 0 Then

            With saveDialog
                If My.Settings.SaveFilePath = "" Then
                    .InitialDirectory = AppPath()
                Else
                    .InitialDirectory = My.Settings.SaveFilePath
                End If
                .CheckPathExists = True
                .OverwritePrompt = True
                .Title = "Save calibration data to a file"
            End With

            If saveDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                fileName = saveDialog.FileName
                fileData = New StreamWriter(fileName)
            Else
                Return False
            End If
            fileData.WriteLine(frmMain.txtFullScalePressure.Text)
            For i = 0 To numDataPoints - 1
                fileData.WriteLine(data(i).Applied.ToString() + "," + data(i).Indicated.ToString())
            Next
            MsgBox("Calibration data saved to file:  " + saveDialog.FileName)
            fileData.Close()
            fileData.Dispose()
            saveDialog.Dispose()
            ' The folder is remembered only once the file has been written.
            My.Settings.SaveFilePath = Path.GetDirectoryName(saveDialog.FileName)
            My.Settings.Save()
            Return True
        Else
            MsgBox("No calibration data to save.")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Parses exactly like LoadDataFromFile, but the name is joined to the start-up folder and no
    ''' dialog or settings are used.
    ''' </summary>
    Public Function LoadDataFromTestFile(ByVal filename As String) As Boolean

        Dim ln As String
        Dim splitLn() As String
        Dim dblVal() As Double
        Dim listIdx As Integer
        Dim lineNum As Integer = 1
        Dim fileData As IO.StreamReader

        Dim indx As Integer

        ReDim dblVal(1)

        ' Nothing catches this open, so a missing file raises an exception to the caller.
        fileData = New IO.StreamReader(DRATAZOUtil.AppPath() + "\" + filename)

        If fileData.EndOfStream Then
            MsgBox("Specified file is empty.")
            fileData.Close()
            Return False
        Else
            ln = fileData.ReadLine()
            If Not (Double.TryParse(ln, fullScale)) Then
                MsgBox("Numeric value expected in file, line " + lineNum.ToString)
                fileData.Close()
                Return False
            End If
        End If

        numDataPoints = 0

        Do While Not fileData.EndOfStream
            ln = fileData.ReadLine()
            lineNum += 1

            If Not ln.Contains(",") Then
                MsgBox("Improperly formatted data in file, line " + lineNum.ToString())
                fileData.Close()
                Return False
            End If

            splitLn = ln.Split(",")
            For indx = 0 To 1
                If Not (Double.TryParse(splitLn(indx), dblVal(indx))) Then
                    MsgBox("Numeric value expected in file, line " + lineNum.ToString)
                    fileData.Close()
                    Return False
                End If
            Next

            ReDim Preserve data(numDataPoints)

            listIdx = numDataPoints
            data(listIdx).PointNum = numDataPoints + 1
            data(listIdx).Applied = dblVal(0)
            data(listIdx).Indicated = dblVal(1)
            numDataPoints += 1
        Loop

        fileData.Close()
        Return True
    End Function

    ''' <summary>
    ''' Both strings are parsed before anything changes, so a bad value leaves the list untouched; a
    ''' good pair is appended as point numDataPoints+1.
    ''' </summary>
    Public Function AddDataPoint(ByVal applied As String, ByVal indicated As String) As Boolean

        Dim appliedVal As Double
        Dim indicatedVal As Double
        Dim listIdx As Integer

        If Not (Double.TryParse(applied, appliedVal)) Then
            MsgBox("Illegal applied pressure value")
            Return False
        End If
        If Not (Double.TryParse(indicated, indicatedVal)) Then
            MsgBox("Illegal indicated pressure value")
            Return False
        End If

        ReDim Preserve data(numDataPoints)

        listIdx = numDataPoints
        data(listIdx).PointNum = numDataPoints + 1
        data(listIdx).Applied = appliedVal
        data(listIdx).Indicated = indicatedVal
        numDataPoints += 1
        Return True

    End Function

    ''' <summary>
    ''' Point numbers are 1-based; on an out-of-range number the ByRef arguments keep their incoming
    ''' values.
    ''' </summary>
    Public Function GetDataPoint(ByVal dataPointNum As Integer, ByRef applied As Double, ByRef indicated As Double) As Boolean

        If (dataPointNum > numDataPoints) Or (dataPointNum < 1) Then  ' sanity check
            MsgBox("Specified data point number does not exist.")
            Return False
        End If

        applied = data(dataPointNum - 1).Applied
        indicated = data(dataPointNum - 1).Indicated
        Return True

    End Function

    ''' <summary>
    ''' Copies the kept points into a new array, then renumbers them: deleting 2 from points 1-4
    ''' keeps the old 1, 3 and 4 and renumbers them 1, 2 and 3.
    ''' </summary>
    Public Function DeleteDataPoint(ByVal dataPointNum As Integer) As Boolean

        Dim i As Integer
        Dim listIdx As Integer
        Dim newData() As RecalData = Nothing

        If (dataPointNum < 1) Or (dataPointNum > numDataPoints) Then  ' sanity check
            MsgBox("Data point number out of range.")
            Return False
        End If

        If numDataPoints < 1 Then
            MsgBox("No data to delete.")
            Return False
        End If

        ' copies the data points into a new array without the deleted point
        listIdx = 0
        For i = 0 To numDataPoints - 1
            If data(i).PointNum <> dataPointNum Then  ' add non-deleted points to new array
                ' Sizing by i rather than listIdx can leave one extra trailing entry, which lies
                ' beyond numDataPoints and is ignored.
                ReDim Preserve newData(i)
                newData(listIdx).PointNum = data(i).PointNum
                newData(listIdx).Applied = data(i).Applied
                newData(listIdx).Indicated = data(i).Indicated
                listIdx += 1
            End If
        Next

        numDataPoints -= 1

        ReDim data(numDataPoints - 1)
        ' When the only point is deleted, newData is still Nothing, so data ends as Nothing with a
        ' count of 0; a later ReDim Preserve rebuilds it.
        data = newData

        ' Restores PointNum = position + 1, which UpdateDataPoint and DeleteDataPoint match on.
        For i = 1 To numDataPoints
            data(i - 1).PointNum = i
        Next

        Return True

    End Function

    ''' <summary>
    ''' Finds the point by its PointNum, not its index; values arrive already as Doubles, so nothing
    ''' is parsed.
    ''' </summary>
    Public Function UpdateDataPoint(ByVal dataPointNum As Integer, ByVal applied As Double, ByVal indicated As Double) As Boolean

        Dim i As Integer

        If (dataPointNum < 1) Or (dataPointNum > numDataPoints) Then  ' sanity check
            MsgBox("Data point number out of range.")
            Return False
        End If

        For i = 0 To numDataPoints - 1
            If data(i).PointNum = dataPointNum Then
                data(i).Applied = applied
                data(i).Indicated = indicated
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Leaves one default entry in data but a count of 0; fullScale is kept.
    ''' </summary>
    Public Sub ClearData()
        numDataPoints = 0
        ReDim data(0)
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Lazy creation without locking; every caller gets the same object.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As RecalDataClass
        Get
            If (singleInstance Is Nothing) Then
                singleInstance = New RecalDataClass()
            End If
            Return singleInstance
        End Get
    End Property

    Public ReadOnly Property DataPointCount() As Integer
        Get
            Return numDataPoints
        End Get
    End Property

    Public ReadOnly Property FullScalePressure() As Double
        Get
            Return fullScale
        End Get
    End Property

#End Region

End Class
