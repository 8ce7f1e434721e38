''' <summary>
''' Checks a remote update.xml for a release version different from the running one, then downloads
''' and starts a separate updater program. Check4Update keeps any differing version in _NewVersion,
''' which Update_NewVersion returns. GetAutoUpdater and RunAutoUpdate both use the local path built
''' from _FilePath and _AutoUpdaterName. GetAutoUpdater therefore has to run before RunAutoUpdate,
''' and Update_FilePath has to be set before either of them.
''' </summary>
Public Class clsUpdate

    ''' <summary>
    ''' Check4Update replaces #### with the application name, so an application named Tool reads
    ''' update.xml from the Tool folder.
    ''' </summary>
    Private _URLXML As String = "http://www.updates.example/_software/####/update.xml"
    Private _URLAuto As String = "https://www.updates.example/_software/"
    Private _NewVersion As String
    Private _FilePath As String
    Private _AutoUpdaterName As String = "AutoUpdate24.exe"

#Region "Properties"
    'Option geg Update XML URL
    Public WriteOnly Property Update_URLXML() As String
        Set(ByVal value As String)
            _URLXML = value
        End Set
    End Property

    'Optionaler Pfad vom Autoupdate
    Public WriteOnly Property Update_URLAuto() As String
        Set(ByVal value As String)
            _URLAuto = value
        End Set
    End Property

    'Optionaler Pfad zum AutoUpdater
    Public WriteOnly Property Update_FilePath() As String
        Set(ByVal value As String)
            _FilePath = value
        End Set
    End Property

    'Neue Version vom Update
    Public ReadOnly Property Update_NewVersion() As String
        Get
            Return _NewVersion
        End Get
    End Property
#End Region

    'Daten aus update.xml
    Public Function Check4Update(ByVal ApplicationName As String, ByVal ActVersion As String) As Boolean

        Try
            Dim ixDoc As Xml.XmlDocument
            Dim ixNodeReader As Xml.XmlNodeReader
            Dim anUpdateXml As String

            ixDoc = New Xml.XmlDocument
            anUpdateXml = _URLXML.Replace("####", ApplicationName)

            Check4Update = False

            Dim ixSettings As New Xml.XmlReaderSettings
            ' Ignore skips any DOCTYPE in the downloaded file instead of letting the reader raise
            ' an error on it.
            ixSettings.DtdProcessing = Xml.DtdProcessing.Ignore
            Using ixReader As Xml.XmlReader = Xml.XmlReader.Create(anUpdateXml, ixSettings)
                ixDoc.Load(ixReader)
            End Using
            ixNodeReader = New Xml.XmlNodeReader(ixDoc)

            ' Each ReleaseVersion attribute is compared to ActVersion as a plain string, so any
            ' mismatch counts. With ActVersion 1.2, both 1.10 and 1.1 return True, and if several
            ' nodes differ, the last one read is kept.
            While ixNodeReader.Read()
                If Not ixNodeReader.GetAttribute("ReleaseVersion") Is Nothing Then
                    If ixNodeReader.GetAttribute("ReleaseVersion") <> ActVersion Then
                        _NewVersion = ixNodeReader.GetAttribute("ReleaseVersion")
                        Check4Update = True
                    End If
                End If
            End While

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function GetAutoUpdater() As Boolean
        Try
            ' The two parts are joined directly, so _FilePath needs a trailing directory
            ' separator.
            Dim aFilePath As String = _FilePath & _AutoUpdaterName

            'Alte Datei löschen
            isFileExists(aFilePath, True)

            'neue Datei herunterladen
            Using wClient As New System.Net.WebClient
                ' The old copy is deleted first, so the existence check below reflects only this
                ' download.
                wClient.DownloadFile(_URLAuto & _AutoUpdaterName, aFilePath)
            End Using

            GetAutoUpdater = isFileExists(aFilePath, False)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub RunAutoUpdate(ByVal FileToChange As String, ByVal ApplicationName As String)
        System.Diagnostics.Process.Start(_FilePath & _AutoUpdaterName, "A=" & ApplicationName & " F=" & FileToChange)
    End Sub
    ''' <summary>
    ''' When DeleteOldFile is True, the result is True only if a file existed and was deleted. When
    ''' it is False, the result reports whether the file exists. Any exception yields False.
    ''' </summary>
    Private Function isFileExists(ByVal PathAndFilename As String, Optional ByVal DeleteOldFile As Boolean = False) As Boolean
        Try
            Dim FI As New System.IO.FileInfo(PathAndFilename)
            If DeleteOldFile Then
                If FI.Exists Then
                    FI.Delete()
                    Return True
                End If
            Else
                Return FI.Exists
            End If
        Catch ex As Exception
            isFileExists = False
        End Try
    End Function


End Class
