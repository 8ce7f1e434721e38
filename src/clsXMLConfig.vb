Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Xml

''' <summary>
''' Carries a numeric code and a German message for configuration errors; GetConfigName raises code
''' 1 for an unknown setting type.
''' </summary>
Public Class ConfigException
    Inherits System.Exception

    Private _erNr As Integer
    Private _erText As String

    Public ReadOnly Property ErNummer() As Integer
        Get
            ErNummer = _erNr
        End Get
    End Property
    Public ReadOnly Property ErText() As String
        Get
            ErText = _erText
        End Get
    End Property
    Public Sub New(ByVal erNr As Integer, ByVal erText As String)
        _erNr = erNr
        _erText = erText
    End Sub


End Class
''' <summary>
''' Reads and writes single settings in an XML file whose path comes from ConfigFile, which must be
''' set before either call. Each setting is an element under root/settings, named by GetConfigName.
''' </summary>
Public Class clsXMLConfig

    Dim _ConfigFile As String

    Public WriteOnly Property ConfigFile() As String
        Set(ByVal value As String)
            _ConfigFile = value
        End Set
    End Property

    Public Enum ConfigNameTyp
        Sprache = 1
        ServiceGrpStartTyp = 2
    End Enum

    ''' <summary>
    ''' Template written when the config file is missing. It holds only Language set to DE, so the
    ''' service group element is added later, on first load.
    ''' </summary>
    Private Function DefaultXML() As String
        DefaultXML = "<?xml version=""1.0"" encoding=""ISO-8859-1""?>" & _
                     "<root><settings><Language>DE</Language>" & _
                     "</settings></root>"
    End Function

    Private Function GetConfigName(ByVal Typ As ConfigNameTyp) As String

        Try
            Select Case Typ
                Case ConfigNameTyp.Sprache
                    GetConfigName = "Language"

                Case ConfigNameTyp.ServiceGrpStartTyp
                    GetConfigName = "SvcGrpStartTyp"

                Case Else
                    ' Reached for any integer cast to the enum outside 1 and 2, for example
                    ' CType(3, ConfigNameTyp).
                    Throw New ConfigException(1, "Angeforderter Config Typ ist nicht gültig!")

            End Select
        Catch exErrCfg As ConfigException
            Throw exErrCfg
        End Try

    End Function

    Public Sub SaveConfig(ByVal typ As ConfigNameTyp, ByVal wert As String)

        Dim aConfigName As String
        Dim ixNodeValue As XmlNode
        Dim ixNodeSetting As XmlNode
        Dim ixDocument As XmlDocument

        Try

            Dim ConfigFileInfo As New FileInfo(_ConfigFile)

            If Not ConfigFileInfo.Exists() Then
                Dim docdefault As New XmlDocument
                docdefault.LoadXml(DefaultXML)
                docdefault.Save(ConfigFileInfo.FullName)
            End If

            ixDocument = New XmlDocument

            ' This runs after the default file is written, so an invalid type still leaves a new
            ' file behind. Its ConfigException is then wrapped by the catch below.
            aConfigName = GetConfigName(typ)
            ixDocument.Load(ConfigFileInfo.FullName)

            ixNodeValue = ixDocument.SelectSingleNode("root/settings/" & aConfigName)
            ixNodeSetting = ixDocument.SelectSingleNode("root/settings")

            ' An absent element is created under settings. Either way, the value replaces the
            ' element's text and the whole file is saved.
            If ixNodeValue Is Nothing Then
                ixNodeValue = ixDocument.CreateNode(XmlNodeType.Element, aConfigName, "")
                ixNodeValue.InnerText = wert
                ixNodeSetting.AppendChild(ixNodeValue)
                ixDocument.Save(ConfigFileInfo.FullName)
            Else
                ixNodeValue.InnerText = wert
                ixDocument.Save(ConfigFileInfo.FullName)
            End If
            ConfigFileInfo = Nothing
        Catch ex As Exception
            ' Every error here, including ConfigException, becomes a plain Exception whose message
            ' joins the method name, the original message and its stack trace.
            Throw New Exception("clsConfig.SaveConfig." & ex.Message & ex.StackTrace)
        End Try


    End Sub
    Public Function LoadConfig(ByVal Typ As ConfigNameTyp) As String

        LoadConfig = ""

        Try
            Dim ConfigFileInfo As New FileInfo(_ConfigFile)
            ' This is looked up before any file is created, so an invalid type throws before
            ' anything is written.
            Dim aConfigName As String = GetConfigName(Typ)

            ' A missing file is created from the template, and the hard-coded default is returned
            ' without reading the file back.
            If Not ConfigFileInfo.Exists Then
                Dim docdefault As New XmlDocument
                docdefault.LoadXml(DefaultXML)
                docdefault.Save(ConfigFileInfo.FullName)
                Select Case Typ
                    Case ConfigNameTyp.Sprache
                        LoadConfig = "DE"
                        Exit Function
                    Case ConfigNameTyp.ServiceGrpStartTyp
                        LoadConfig = "1"
                        Exit Function
                    Case Else
                        Exit Function
                End Select
            End If

            Dim ixDocument As New XmlDocument
            ixDocument.Load(ConfigFileInfo.FullName)
            Dim ixNodeValue As XmlNode = ixDocument.SelectSingleNode("root/settings/" & aConfigName)
            Dim ixNodeSetting As XmlNode = ixDocument.SelectSingleNode("root/settings")

            ' A setting absent from an existing file is added with its default and saved. For
            ' example, the first ServiceGrpStartTyp load against a file created for Language
            ' appends SvcGrpStartTyp with 1.
            If ixNodeValue Is Nothing Then
                ixNodeValue = ixDocument.CreateNode(XmlNodeType.Element, aConfigName, "")
                Select Case Typ
                    Case ConfigNameTyp.Sprache
                        ixNodeValue.InnerText = "DE"
                        Exit Select
                    Case ConfigNameTyp.ServiceGrpStartTyp
                        ixNodeValue.InnerText = "1"
                        Exit Select
                End Select
                ixNodeSetting.AppendChild(ixNodeValue)
                ixDocument.Save(ConfigFileInfo.FullName)
            End If
            ' The node is selected again, so a freshly appended element is read the same way as an
            ' existing one.
            LoadConfig = ixDocument.SelectSingleNode("root/settings/" & aConfigName).InnerText
            ConfigFileInfo = Nothing
        Catch ex As ConfigException
            Throw ex
        Catch ex As Exception
            Throw New Exception("clsConfig.LoadConfig." & ex.Message & ex.StackTrace)
        End Try
    End Function

End Class
