' Puts the system elevation shield on buttons and extracts that shield as a standalone bitmap.
' AddShieldToButton switches a button to system drawing and sends it a message. GetUACShieldImage
' applies that to a throwaway 50x50 button and renders it. It then strips the background, crops to
' the remaining pixels and caches the result.
Namespace NetworkToolset.UACImage
Module UAC_Image
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As UInt32, ByVal wParam As UInt32, ByVal lParam As UInt32) As IntPtr

    Public Sub AddShieldToButton(ByVal btn As Button)

        ' System style hands painting to the native button control, which is what receives the
        ' message sent next.
        btn.FlatStyle = FlatStyle.System
        SendMessage(btn.Handle, &H160C, 0, &H1)

    End Sub

    Public Function GetUACShieldImage() As Bitmap
        ' Built once a shield is found, then cached for the life of the process.
        Static bmp18x18 As Bitmap
        If bmp18x18 Is Nothing Then
            Dim btn As New Button
            btn.Text = " "
            btn.Size = New Size(50, 50)
            Call AddShieldToButton(btn)

            ' create a 50x50 bitmap
            Dim bmp50x50 As New Bitmap(50, 50)
            btn.Refresh()
            btn.DrawToBitmap(bmp50x50, New Rectangle(0, 0, 50, 50))

            Dim col As Color
            Dim left As Integer = 50
            Dim top As Integer = 50
            Dim right As Integer = 0
            Dim bottom As Integer = 0
            For y As Integer = 4 To 45
                ' The pixel at column 4 of each row is taken as that row's background, and the
                ' scan stays within a 4-pixel margin. Matching pixels become transparent, and any
                ' other pixel widens the bounding box.
                col = bmp50x50.GetPixel(4, y)
                For x As Integer = 4 To 45
                    If (bmp50x50.GetPixel(x, y).Equals(col)) Then
                        bmp50x50.SetPixel(x, y, Color.Transparent)
                    Else
                        If top > y Then top = y
                        If left > x Then left = x
                        If bottom < y Then bottom = y
                        If right < x Then right = x
                    End If
                Next
            Next

            ' If the differing pixels span columns 16 to 33 and rows 16 to 33, then w and h are
            ' both 18. With no differing pixels, right stays 0 and left stays 50, so w is
            ' negative.
            Dim w As Integer = right - left + 1
            Dim h As Integer = bottom - top + 1

            ' With no shield drawn every pixel is background, so nothing is cropped and Nothing
            ' is returned.
            If w > 0 Then
                bmp18x18 = New Bitmap(w, h)

                ' draw the shield icon
                Dim gr As Graphics = Graphics.FromImage(bmp18x18)
                gr.DrawImage(bmp50x50, 0, 0, New Rectangle(left, top, w, h), GraphicsUnit.Pixel)
                gr.Dispose()
            End If
            bmp50x50.Dispose()
            btn.Dispose()
        End If
        Return bmp18x18
    End Function
End Module
End Namespace
