Imports System.IO
Imports System.Xml

''' <summary>
''' Settings-file helpers. A settings file is a set of sections holding key = value pairs, stored
''' as an INI file (.ltm: [Section] and key=value lines) or as XML (.ltmx: one element per section
''' under the VALNOTRA_Terminal root, the keys as its attributes; spaces in section names become _).
''' </summary>
Public Module INI_Routines
    ''' <summary>
    ''' Pointing this at another file, or a change in the file's write time, makes GetIniString
    ''' parse the file again.
    ''' </summary>
    Public strIniFileName As String = ""   'file read by GetIniString / GetIniInt
    Public strSecName As String = ""       'current section

    ''' <summary>
    ''' The last parsed file, by section and then by key, both case-insensitive; it is reused while
    ''' strCacheFile and dtCache still match.
    ''' </summary>
    Private dicCache As Dictionary(Of String, Dictionary(Of String, String))
    Private strCacheFile As String = ""
    Private dtCache As Date

    ''' <summary>
    ''' A missing file gives an empty set; a repeated section replaces the earlier one, and a
    ''' repeated key keeps its last value.
    ''' </summary>
    Public Function ReadSettingsFile(ByVal strFile As String) As Dictionary(Of String, Dictionary(Of String, String))
        Dim D As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
        If Not File.Exists(strFile) Then Return D
        Dim S As Dictionary(Of String, String) = Nothing
        If strFile.ToLower.EndsWith(".ltmx") Then
            Using xr As New XmlTextReader(strFile)
                ' With no resolver, DTDs and external entities are not fetched while reading.
                xr.XmlResolver = Nothing
                Do While xr.Read()
                    ' Depth 1 means the children of the root, so the root's own attributes and any
                    ' deeper elements are skipped.
                    If xr.NodeType = XmlNodeType.Element And xr.Depth = 1 Then
                        S = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                        D(xr.Name) = S
                        Do While xr.MoveToNextAttribute()
                            S(xr.Name) = xr.Value
                        Loop
                    End If
                Loop
            End Using
        Else
            For Each strLine As String In File.ReadAllLines(strFile)
                Dim iEq As Integer = strLine.IndexOf("="c)
                ' A header needs "[" in column one; its spaces become _, so "[Drive Setup]" is
                ' stored as Drive_Setup, matching the XML element name.
                If strLine.StartsWith("[") And strLine.TrimEnd.EndsWith("]") Then
                    S = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    D(strLine.Trim.Trim("["c, "]"c).Replace(" "c, "_"c)) = S
                ElseIf iEq > 0 And S IsNot Nothing Then
                    S(strLine.Substring(0, iEq).Trim) = strLine.Substring(iEq + 1)
                End If
            Next
        End If
        Return D
    End Function

    Public Sub WriteSettingsFile(ByVal strFile As String, ByVal D As Dictionary(Of String, Dictionary(Of String, String)))
        ' Makes the next GetIniString reread, even if the new write time equals the cached one.
        strCacheFile = ""
        If strFile.ToLower.EndsWith(".ltmx") Then
            Using xw As XmlWriter = XmlWriter.Create(strFile, New XmlWriterSettings With {.Indent = True})
                xw.WriteStartElement("VALNOTRA_Terminal")
                For Each kvS In D
                    xw.WriteStartElement(kvS.Key.Replace(" "c, "_"c))
                    For Each kv In kvS.Value
                        xw.WriteAttributeString(kv.Key, kv.Value)
                    Next
                    xw.WriteEndElement()
                Next
                xw.WriteEndElement()
            End Using
        Else
            Using sw As New StreamWriter(strFile)
                For Each kvS In D
                    ' Keys and values are written as held; a section name with spaces comes back
                    ' with _ when read.
                    sw.WriteLine("[" & kvS.Key & "]")
                    For Each kv In kvS.Value
                        sw.WriteLine(kv.Key & "=" & kv.Value)
                    Next
                Next
            End Using
        End If
    End Sub

    Public Function GetIniString(ByVal strSection As String, ByVal strKey As String, ByVal strDefault As String) As String
        If strIniFileName <> strCacheFile OrElse File.GetLastWriteTimeUtc(strIniFileName) <> dtCache Then
            dicCache = ReadSettingsFile(strIniFileName)
            strCacheFile = strIniFileName
            dtCache = File.GetLastWriteTimeUtc(strIniFileName)
        End If
        Dim S As Dictionary(Of String, String) = Nothing
        Dim strValue As String = Nothing
        ' The section name gets the same space-to-_ mapping as at read time; a missing section or
        ' key returns strDefault.
        If dicCache.TryGetValue(strSection.Replace(" "c, "_"c), S) AndAlso S.TryGetValue(strKey, strValue) Then Return strValue
        Return strDefault
    End Function

    Public Function GetIniInt(ByVal strSection As String, ByVal strKey As String, ByVal iDefault As Integer) As Integer
        ' Val takes the leading number, so "12abc" gives 12 and "abc" gives 0; CInt then rounds
        ' half to even, so "2.5" becomes 2.
        Return CInt(Val(GetIniString(strSection, strKey, iDefault.ToString)))
    End Function

    'Attribute of the XML element the reader stands on, or the default
    Public Function strGetAttribute(ByVal strName As String, ByVal strDefault As String, ByVal xr As XmlTextReader) As String
        Dim strValue As String = xr.GetAttribute(strName)
        ' Only an absent attribute yields the default; an empty one returns "".
        Return If(strValue, strDefault)
    End Function
End Module
