' Stand-in for Internet Explorer (SHDocVw.InternetExplorer), a host program that is not here.
' It does the browser's part of Navigate2: it sends PostData to the URL with the given headers,
' or a GET when there is no PostData.
Imports System.Net

Namespace SHDocVw

    Public Class InternetExplorer

        Public Property Visible As Boolean

        Public Sub Navigate2(ByVal URL As Object, Optional ByVal Flags As Object = Nothing, Optional ByVal TargetFrameName As Object = Nothing, Optional ByVal PostData As Object = Nothing, Optional ByVal Headers As Object = Nothing)
            Using client As New WebClient
                For Each header As String In CStr(If(Headers, "")).Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                    client.Headers.Add(header)
                Next
                If PostData Is Nothing Then
                    client.DownloadData(CStr(URL))
                Else
                    client.UploadData(CStr(URL), CType(PostData, Byte()))
                End If
            End Using
        End Sub
    End Class
End Namespace
