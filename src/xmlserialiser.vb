Imports System.Xml.Serialization
Imports System.IO

Public Class XmlSerialiser

    ''''<summary>
    ''''sérialise l'objet dans un XML
    ''''</summary>
    ''''<param name="fichier">nom du fichier</param> 
    ''''<param name="objet">nom de l'objet à sérialisé</param> 
    Public Shared Sub Ecrire(ByVal fichier As String, ByVal objet As Object)
        Dim xs As XmlSerializer
        Dim flux As FileStream = Nothing
        ' Every exception, including a Nothing objet at GetType, is caught and dropped, so the
        ' caller cannot tell whether the file was written.
        Try
            xs = New XmlSerializer(objet.GetType)
            ' Create truncates an existing file first. A failure inside Serialize can therefore
            ' leave it partial, and Lire then returns Nothing.
            flux = New FileStream(fichier, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            xs.Serialize(flux, objet)
        Catch ex As Exception

        Finally
            If Not flux Is Nothing Then
                flux.Close()
            End If
        End Try
    End Sub

    ''''<summary>
    ''''Lit le fichier XML d'après le type détaillé
    ''''</summary>
    ''''<param name="fichier">nom du fichier à lire</param>
    ''''<param name="type">définition de la structure de l'objet</param>
    ''''<returns>un objet de type "type"</returns>
    Public Shared Function Lire(ByVal fichier As String, ByVal type As Type) As Object
        Dim objet As Object = Nothing

        ' Returns Nothing when the file is missing or fails to deserialize.
        If IO.File.Exists(fichier) Then
            Dim xs As XmlSerializer
            Dim flux As FileStream = Nothing
            Try
                xs = New XmlSerializer(type)
                flux = New FileStream(fichier, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                objet = xs.Deserialize(flux)
            Catch ex As Exception

            Finally
                If Not flux Is Nothing Then
                    flux.Close()
                End If
            End Try
        End If
        Return objet
    End Function

End Class
