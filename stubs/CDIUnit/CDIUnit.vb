Imports System.Globalization
Imports System.IO

''' <summary>
''' Stand-in for the CDI unit. It serves one end of a pseudo-terminal pair, whose other end the
''' program opens as its serial port. Frames are STX, a command, data and ETX in code page 932.
''' 'I' is answered with STX, 'T', the memory and ETX; 'E' replaces the original maps, limits,
''' selections and team name with the frame's fields and gets 'T', or 'F' for a bad frame.
''' Usage: CDIUnit.exe PORT [DATAFILE]
''' </summary>
Module CDIUnit

    Private Const STX As Byte = &H2
    Private Const ETX As Byte = &H3

    ' Memory fields, in the order of an import reply: 5 fixed maps of 23 values, 3 original map
    ' names, 3 original maps of 23 values, 2 limits, 2 selections and the team name.
    Private Const FixedFields As Integer = 5 * 23
    Private Const ExportFields As Integer = 3 + 3 * 23 + 2 + 2 + 1

    Private m_Memory As String()

    Function Main(ByVal args As String()) As Integer
        Dim dataFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CDIUnit.txt"))
        m_Memory = File.ReadAllLines(dataFile)
        If m_Memory.Length <> FixedFields + ExportFields Then
            Console.Error.WriteLine("CDIUnit: " & dataFile & " needs " & (FixedFields + ExportFields) & " lines")
            Return 1
        End If

        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding(932)
        ' Separate streams for each direction, so that no read buffer is ever written back.
        Using port As New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1),
              reply As New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
            Dim frame As New List(Of Byte)
            Dim inFrame As Boolean = False
            Do
                Dim b As Integer = port.ReadByte()
                If b < 0 Then Return 0
                If b = STX Then
                    frame.Clear()
                    inFrame = True
                ElseIf b = ETX AndAlso inFrame Then
                    inFrame = False
                    Dim out As New List(Of Byte)
                    out.Add(STX)
                    out.AddRange(sjis.GetBytes(Answer(sjis.GetString(frame.ToArray()))))
                    out.Add(ETX)
                    reply.Write(out.ToArray(), 0, out.Count)
                    reply.Flush()
                ElseIf inFrame Then
                    frame.Add(CByte(b))
                End If
            Loop
        End Using
    End Function

    ''' <summary>
    ''' Returns the reply to one frame, without STX and ETX.
    ''' </summary>
    Function Answer(ByVal frame As String) As String
        Select Case frame.Substring(0, Math.Min(1, frame.Length))
            Case "I"
                Return "T" & String.Join(vbCr, m_Memory) & vbCr
            Case "E"
                Dim fields As String() = frame.Substring(1).Split(CChar(vbCr))
                ' Every field ends with CR, so the split leaves one empty piece after the last.
                If fields.Length <> ExportFields + 1 OrElse fields(ExportFields) <> "" Then
                    Return "F"
                End If
                ' Between the 3 names and the team name every field is a number.
                Dim n As Double
                For i As Integer = 3 To ExportFields - 2
                    If Not Double.TryParse(fields(i), NumberStyles.Float, CultureInfo.InvariantCulture, n) Then
                        Return "F"
                    End If
                Next
                Array.Copy(fields, 0, m_Memory, FixedFields, ExportFields)
                Return "T"
        End Select
        Return "F"
    End Function

End Module
