Imports System.IO
Imports System.Xml

''' <summary>
''' DH decides whether the configuration file must be written, and on Windows with major version 6
''' or later it rewrites the target file from a source XML file.
''' </summary>
Public Class DH

    Public Shared Function A() As Boolean
        Dim result As Boolean = False

        ' A major version below 6 returns True at once and skips the update.
        If Not (Environment.OSVersion.Version.Major >= 6) Then
            result = True
            Return result
        End If

        ' When cmcFiles.CD reports the work as done, True is returned and no file is touched.
        Dim alreadyDone As Boolean = Telsavex.mc.mcGlobals.cmcFiles.CD()
        If alreadyDone Then
            result = True
            Return result
        End If

        result = UpdateConfigFile()
        result = False

        Return result
    End Function

    ''' <summary>
    ''' Loads the XML from AD's path and sets one attribute to the target's file name without
    ''' extension. It writes the whole document to BD's path and reports success or failure in a
    ''' message box.
    ''' </summary>
    Private Shared Function UpdateConfigFile() As Boolean

        Dim result As Boolean = True
        Dim sourcePath, configName, targetPath As String

        Dim caption As String = EM.C(56897 + 1)
        Dim successFormat As String = EM.C(56946 + 1) + EM.C(57063 + 1) + EM.C(9739 + 1) + EM.C(57150 + 1)
        Dim failureFormat As String = EM.C(57292 + 1) + EM.C(57426 + 1) + EM.C(57556 + 1)

        sourcePath = Telsavex.mc.mcGlobals.cmcFiles.AD()
        targetPath = Telsavex.mc.mcGlobals.cmcFiles.BD()

        Dim document As New XmlDocument
        ' With no resolver, Load does not fetch external resources such as referenced DTDs.
        document.XmlResolver = Nothing
        document.Load(sourcePath)

        Dim namespaces As New XmlNamespaceManager(document.NameTable)
        namespaces.AddNamespace(EM.C(57601 + 1), EM.C(57610 + 1))

        Dim root As XmlNode = document.DocumentElement
        ' Only the last extension is removed, so a target named app.exe.config gives app.exe.
        configName = System.IO.Path.GetFileNameWithoutExtension(targetPath)
        Dim elementName As String = EM.C(57675 + 1)
        Dim attributeName As String = EM.C(13504 + 1)
        Dim attributeValue As String = configName
        Dim xpath As String = EM.C(57708 + 1) & elementName
        ' If the XPath finds nothing, element is Nothing and SetAttribute throws outside the Try
        ' block, so the exception reaches the caller.
        Dim node As XmlNode = root.SelectSingleNode(xpath, namespaces)
        Dim element As XmlElement = CType(node, XmlElement)
        element.SetAttribute(attributeName, attributeValue)

        Dim xml As String = document.OuterXml

        Dim writer As StreamWriter = Nothing
        Dim errorCaption As String
        Dim message, details As String

        Try
            ' CreateText overwrites any existing file; on failure, the message adds the target
            ' path and the full exception text.
            writer = File.CreateText(targetPath)

            writer.WriteLine(xml)
            writer.Flush()
            writer.Close()

            result = True
            message = String.Format(successFormat, configName)
            MessageBox.Show(message, caption)

        Catch ex As Exception
            errorCaption = EM.C(6409)
            details = EM.C(44715) + targetPath + EM.C(19988 + 1) + ex.ToString
            message = String.Format(failureFormat, configName)
            message = caption + message + EM.C(57725 + 1) + details
            result = False
            Dim answer As DialogResult = MessageBox.Show(message, errorCaption)

        Finally
            If writer IsNot Nothing Then
                writer.Close()
            End If
        End Try

        Return result

    End Function

End Class
