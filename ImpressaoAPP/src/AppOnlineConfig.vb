' Creates, loads and keeps current the XML settings file behind the app's configuration, plus two
' small data classes. CreateOrLoad makes sure c:/DorleRel exists, writes a default file when the
' given one is missing, and opens it as a mapped configuration. It then adds whichever of six keys
' the file lacks, saving after each one. AppOnlineConfig wraps an opened Configuration with typed
' Get and Set and a Save that writes everything; orders and PedidoDaLista only carry data.
Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Public Class AppOnlineConfig
    ''' <summary>
    ''' Shared by Set, Get and Save; changes stay in memory until Save.
    ''' </summary>
    Private ReadOnly config As Configuration

    Friend Sub New(ByVal config As Configuration)
        Me.config = config
    End Sub

    Public Sub [Set](ByVal setting As String, ByVal value As Object)
        ' Values are stored as invariant-culture text, e.g. 1.5 becomes "1.5" whatever the
        ' machine's decimal separator, matching how Get parses them.
        Dim stringValue = String.Format(CultureInfo.InvariantCulture, "{0}", value)

        If config.AppSettings.Settings(setting) IsNot Nothing Then
            config.AppSettings.Settings(setting).Value = stringValue
        Else
            config.AppSettings.Settings.Add(setting, stringValue)
        End If
    End Sub

    ''' <summary>
    ''' Returns defaultValue when the key is absent or its text cannot be converted, e.g. Get(Of
    ''' Short)("Vias", 1) gives 2 for "2" and 1 for "abc".
    ''' </summary>
    Public Function [Get](Of T)(ByVal setting As String, ByVal defaultValue As T) As T
        Dim stringValue = config.AppSettings.Settings(setting)?.Value

        If stringValue Is Nothing Then
            Return defaultValue
        End If

        Try
            ' Enums and nullable enums go through Enum.Parse, which takes a member name or number
            ' and uses the underlying enum type in the nullable case. Every other type goes
            ' through Convert.ChangeType.
            If GetType(T).IsEnum OrElse (GetType(T).IsGenericType AndAlso GetType(T).GetGenericArguments()(0).IsEnum) Then
                Return DirectCast([Enum].Parse(If(Nullable.GetUnderlyingType(GetType(T)), GetType(T)), stringValue), T)
            Else
                Return DirectCast(Convert.ChangeType(stringValue, GetType(T), CultureInfo.InvariantCulture), T)
            End If
        Catch ex As Exception
            Return defaultValue
        End Try
    End Function

    Public Sub Save()
        ' Minimal mode with forceSaveAll set to True writes all sections, not only the changed
        ' ones.
        config.Save(ConfigurationSaveMode.Minimal, True)
    End Sub

    ''' <summary>
    ''' A relative fileName resolves against the working directory, not c:/DorleRel.
    ''' </summary>
    Public Shared Function CreateOrLoad(Optional ByVal fileName As String = "apponline.config") As Configuration

        ' Only the fixed c:/DorleRel folder is created, whatever folder fileName names.
        If Not Directory.Exists("c:/DorleRel") Then
            Directory.CreateDirectory("C:/DorleRel")
        End If

        ' A new file gets defaults for every key GetConfigApp reads except IdRestaurante and
        ' ImprimirPedidoPendente, which GetConfigApp treats as 0 and False when missing.
        If Not File.Exists(fileName) Then
            Dim contents As New StringBuilder
            contents.AppendLine("<?xml version=""1.0"" encoding=""utf-8"" ?>")
            contents.AppendLine("<configuration>")
            contents.AppendLine(vbTab & "<appSettings>")
            contents.AppendLine(vbTab & "<add key=""Ativo"" value=""false"" />")
            contents.AppendLine(vbTab & "<add key=""Token"" value=""token"" />")
            contents.AppendLine(vbTab & "<add key=""App"" value=""ObdeVia"" />")
            contents.AppendLine(vbTab & "<add key=""AutoImprimir"" value=""false""/>")
            contents.AppendLine(vbTab & "<add key=""Notify"" value=""false""/>")
            contents.AppendLine(vbTab & "<add key=""Vias"" value=""1""/>")
            contents.AppendLine(vbTab & "<add key=""Impressora"" value=""padrao""/>")
            contents.AppendLine(vbTab & "<add key=""Impressora2"" value=""padrao""/>")
            contents.AppendLine(vbTab & "<add key=""TamanhoFonte"" value=""10""/>")
            contents.AppendLine(vbTab & "<add key=""TamanhoBobina"" value=""75""/>")
            contents.AppendLine(vbTab & "<add key=""URL_API"" value="" ""/>")
            contents.AppendLine(vbTab & "<add key=""TipoApp"" value=""1""/>")
            contents.AppendLine(vbTab & "<add key=""ImpressaoSimples"" value=""false""/>")
            contents.AppendLine(vbTab & "</appSettings>")
            contents.AppendLine("</configuration>")
            File.WriteAllText(fileName, contents.ToString())
        End If

        ' Mapping the file as the exe configuration lets it be opened from any path instead of the
        ' application's own .config.
        Dim map = New ExeConfigurationFileMap()
        map.ExeConfigFilename = fileName

        Dim config = ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None)
        ' Each missing key is added and saved on its own, so an existing file keeps its values and
        ' only gains entries. The added values are empty strings except Ativo, which gets false.
        If Not config.AppSettings.Settings.AllKeys.Contains("URL_API") Then
            config.AppSettings.Settings.Add("URL_API", "")
            config.Save(ConfigurationSaveMode.Modified)
        End If

        ' This check ignores case, so the template's Impressora2 key counts as present and no
        ' second entry is added.
        If Not config.AppSettings.Settings.AllKeys.Contains("impressora2", StringComparer.OrdinalIgnoreCase) Then
            config.AppSettings.Settings.Add("impressora2", "")
            config.Save(ConfigurationSaveMode.Modified)
        End If

        If Not config.AppSettings.Settings.AllKeys.Contains("TipoApp") Then
            config.AppSettings.Settings.Add("TipoApp", "")
            config.Save(ConfigurationSaveMode.Modified)
        End If

        If Not config.AppSettings.Settings.AllKeys.Contains("ImpressaoSimples") Then
            config.AppSettings.Settings.Add("ImpressaoSimples", "")
            config.Save(ConfigurationSaveMode.Modified)
        End If

        If Not config.AppSettings.Settings.AllKeys.Contains("Dominio") Then
            config.AppSettings.Settings.Add("Dominio", "")
            config.Save(ConfigurationSaveMode.Modified)
        End If

        If Not config.AppSettings.Settings.AllKeys.Contains("Ativo") Then
            config.AppSettings.Settings.Add("Ativo", "false")
            config.Save(ConfigurationSaveMode.Modified)
        End If
        Return config
    End Function
End Class

<Serializable>
Public Class orders
    ''' <summary>
    ''' Serializes each list item as a repeated order element directly under the root, with no
    ''' wrapping list element.
    ''' </summary>
    <Xml.Serialization.XmlElement(ElementName:="order")>
    Public Property Order As List(Of String)
End Class

Public Class PedidoDaLista
    Public Property ID As Long
    Public Property Data As Date
    Public Property SubTotal As Decimal
    Public Property Taxa As Decimal

    Public Property Tipo As Short
    Public Property Moeda As Short

    ''' <summary>
    ''' Computed on each read, not stored: SubTotal 50.00 with Taxa 5.50 gives Total 55.50.
    ''' </summary>
    ReadOnly Property Total As Decimal
        Get
            Return SubTotal + Taxa
        End Get
    End Property
End Class
