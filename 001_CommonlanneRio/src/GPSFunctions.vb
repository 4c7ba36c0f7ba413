''' <summary>
''' Converts WGS84 decimal-degree coordinates to NZMG easting and northing by writing
''' degree-minute-second text to a fixed temporary file, running the concord.exe converter found
''' beside the application, and parsing its output line; calcEasting and calcNorthing each wrap one
''' full conversion.
''' </summary>
Public Class GPSFunctions
    Public Shared Sub WGS84toNZMG(ByRef longitude As Double, ByRef latitude As Double, ByRef easting As Double, ByRef northing As Double)

        Dim resultString As String
        Dim outLong As String = ""
        Dim outLat As String = ""
        Dim inFile As String
        Dim outFile As String

        inFile = "c:\Temp\in.csv"
        outFile = "c:\Temp\out.csv"

        'DD2DeG
        dec2deg(longitude, latitude, outLong, outLat)

        'write input file
        Dim fileNum As Integer = FreeFile()
        FileOpen(fileNum, inFile, OpenMode.Output)
        PrintLine(fileNum, outLong & " " & outLat)
        FileClose(fileNum)

        ' Without the converter the routine returns early and leaves easting and northing
        ' unchanged; through calcEasting or calcNorthing that yields 0.
        If Not IO.File.Exists(My.Application.Info.DirectoryPath & "\concord\concord.exe") Then
            Exit Sub
        End If

        Dim myCommand As String = My.Application.Info.DirectoryPath & "\concord\concord.exe -iWGS84 -oNZMG -P4 """ & inFile & """ """ & outFile & """"
        resultString = Shell.ExecDOS(myCommand, Nothing)
        FileOpen(fileNum, outFile, OpenMode.Input)
        Try
            resultString = LineInput(fileNum)
        Finally
            FileClose(fileNum)
        End Try

        ' The output line is split at its first double space: the text before it becomes easting,
        ' the rest becomes northing.
        easting = Val(Trim(Left(resultString, InStr(resultString, "  "))))
        northing = Val(Trim(Mid(resultString, InStr(resultString, "  "))))

        Kill(inFile)
        Kill(outFile)

    End Sub

    ''' <summary>
    ''' Splits each angle's absolute value into whole degrees, whole minutes and seconds rounded to
    ''' seven decimals, then appends a hemisphere letter from the sign; 174.5 gives "174 30 0 E",
    ''' and -41.25 gives "41 15 0 S".
    ''' </summary>
    Public Shared Sub dec2deg(ByRef longitude As Double, ByRef latitude As Double, ByRef outLong As String, ByRef outLat As String)

        Dim ordDegString As Double
        Dim ordDeg As Short
        Dim minDeg As Short
        Dim DMS As Double

        ordDegString = Math.Abs(longitude) ' Input is the degrees

        ordDeg = Int(ordDegString)

        minDeg = Int((ordDegString - ordDeg) * 60)
        DMS = Math.Round((ordDegString - ordDeg - minDeg / 60) * 3600, 7)
        outLong = ordDeg & " " & minDeg & " " & DMS & " " & If(longitude >= 0, "E", "W")

        ordDegString = Math.Abs(latitude)

        ordDeg = Int(ordDegString)
        minDeg = Int((ordDegString - ordDeg) * 60)
        DMS = Math.Round((ordDegString - ordDeg - minDeg / 60) * 3600, 7)
        outLat = ordDeg & " " & minDeg & " " & DMS & " " & If(latitude >= 0, "N", "S")

    End Sub

    ''' <summary>
    ''' Each call runs the whole external conversion, so fetching both coordinates this way runs it
    ''' twice.
    ''' </summary>
    Public Shared Function calcNorthing(ByRef longitude As Double, ByRef latitude As Double) As Double
        Dim easting As Double
        Dim northing As Double
        WGS84toNZMG(longitude, latitude, easting, northing)
        Return northing
    End Function
    Public Shared Function calcEasting(ByRef longitude As Double, ByRef latitude As Double) As Double
        Dim easting As Double
        Dim northing As Double
        WGS84toNZMG(longitude, latitude, easting, northing)
        Return easting
    End Function

End Class
