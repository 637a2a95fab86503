' Builds desktop wallpaper images by running ImageMagick command-line tools (convert, composite)
' as hidden child processes, and by GDI+ scaling done through picture boxes on Form6. A background
' is scaled to cover the primary screen and optionally filtered. A smaller photo, framed by one of
' the border or polaroid effects, is then composited onto it: centred, at a random spot, or at one
' of nine fixed slots chosen by a shared pile counter. Each tool call blocks until its process
' exits, so one step's output file is ready for the next, and many steps overwrite the same path
' in place. Wallpaper paths are gathered recursively into a module-level array.
Imports System.IO
Module Mod_ImageMagick

    ''' <summary>
    ''' Wallpaper file paths, filled from index 1 up to NB_Fond. Slot 0 is left empty by
    ''' charger_Fond.
    ''' </summary>
    Public Fond() As String
    Public NB_Fond As Integer
    Public index_Fond As Integer
    ''' <summary>
    ''' Primary-screen size is read once when the module is first used, so a later resolution change
    ''' is not reflected in any of the size calculations below.
    ''' </summary>
    Public desktopW As Integer = Screen.PrimaryScreen.Bounds.Width
    Public desktopH As Integer = Screen.PrimaryScreen.Bounds.Height
    ''' <summary>
    ''' Toggled by Rotate_image on each call, so successive rotated images tilt in alternating
    ''' directions.
    ''' </summary>
    Public b_flipflop_rotate As Boolean = False

    ''' <summary>
    ''' Runs convert.exe from the application folder with a hidden window and waits for it to exit,
    ''' so the output file exists before the caller continues. The folder setting is concatenated
    ''' directly, so it must end with a path separator. Exceptions are caught and discarded, so
    ''' callers get no failure signal.
    ''' </summary>
    Private Sub image_convert(ByVal arguments As String)
        Try
            Dim converti_proc As New Process
            With converti_proc.StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .FileName = My.Settings.Repertoire_application & "convert.exe"
                .Arguments = arguments
            End With
            converti_proc.Start()
            converti_proc.WaitForExit()
            converti_proc.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same blocking, hidden launch as image_convert, but for composite.exe, which overlays one
    ''' image onto another.
    ''' </summary>
    Private Sub image_composite(ByVal arguments As String)
        Try
            Dim converti_proc As New Process
            With converti_proc.StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .FileName = My.Settings.Repertoire_application & "composite.exe"
                .Arguments = arguments
            End With
            converti_proc.Start()
            converti_proc.WaitForExit()
            converti_proc.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same blocking, hidden launch pattern, targeting mogrify.exe.
    ''' </summary>
    Private Sub image_mogrify(ByVal arguments As String)
        Try
            Dim converti_proc As New Process
            With converti_proc.StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .FileName = My.Settings.Repertoire_application & "mogrify.exe"
                .Arguments = arguments
            End With
            converti_proc.Start()
            converti_proc.WaitForExit()
            converti_proc.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Gets an image's pixel size by loading it into an AutoSize picture box and reading the box's
    ''' dimensions. It returns a string such as "540x304", which callers Split on "x". It returns
    ''' Nothing when the file is missing or loading fails.
    ''' </summary>
    Private Function Size_Image(ByVal FichierSource As String) As String
        Try
            If File.Exists(FichierSource) Then
                Form6.PictureBox1.Visible = False
                Form6.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
                Form6.PictureBox1.Image = Image.FromFile(FichierSource)
                Dim retour As String = Form6.PictureBox1.Width & "x" & Form6.PictureBox1.Height
                ' Disposing the image releases the lock that Image.FromFile holds on the file, so
                ' later tools can overwrite it.
                Form6.PictureBox1.Image.Dispose()
                Return retour
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Scales the target box to a percentage of the desktop; with 1920x1080 and Image_size_pile 25
    ''' the box is 480x270. ImageMagick's -resize WxH fits the image inside that box and keeps its
    ''' aspect ratio.
    ''' </summary>
    Public Sub Redimentionner_Image_finale(ByVal path_source As String, ByVal path_destination As String)
        Try
            Dim new_largeur As Integer = desktopW * My.Settings.Image_size_pile / 100
            Dim new_hauteur As Integer = desktopH * My.Settings.Image_size_pile / 100
            image_convert("""" & path_source & """ -resize " & new_largeur & "x" & new_hauteur & " """ & path_destination & """")
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Redimentionner_Image_Pile(ByVal path_source As String, ByVal path_destination As String)
        Try
            ' Dividing by twice the screen aspect ratio makes the width always half the desktop
            ' height. For 1920x1080 the divisor is 3.5555, giving 540x304 (303.75 rounded on
            ' assignment to Integer).
            Dim new_largeur As Integer = desktopW / ((desktopW / desktopH) * 2)
            Dim new_hauteur As Integer = desktopH / ((desktopW / desktopH) * 2)
            image_convert("""" & path_source & """ -resize " & new_largeur & "x" & new_hauteur & " """ & path_destination & """")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stretches the source to exactly W by H pixels without keeping its aspect ratio and saves the
    ''' result as JPEG. The picture boxes on Form6 are used as holders, and PictureBox2 is sized to
    ''' show the result.
    ''' </summary>
    Public Sub Deformer_Image(ByVal FichierSource As String, ByVal W As Integer, ByVal H As Integer, ByVal FichierDestination As String)
        Try
            Form6.PictureBox1.Visible = False
            Form6.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
            Form6.PictureBox1.Image = Image.FromFile(FichierSource)
            ' Drawing from a Bitmap copy leaves the image in PictureBox1 untouched until it is
            ' disposed at the end.
            Dim ImageSource As Bitmap = New Bitmap(Form6.PictureBox1.Image)
            Dim ImageDestination As Bitmap = New Bitmap(W, H)
            Dim dessin As Graphics = Graphics.FromImage(ImageDestination)
            dessin.DrawImage(ImageSource, 0, 0, W, H)
            dessin.Dispose()
            ImageSource.Dispose()

            Form6.PictureBox2.Left = 5
            Form6.PictureBox2.Top = 5
            Form6.PictureBox2.SizeMode = PictureBoxSizeMode.StretchImage
            Form6.PictureBox2.Width = W
            Form6.PictureBox2.Height = H
            Form6.PictureBox2.Image = ImageDestination
            Form6.PictureBox2.Image.Save(FichierDestination, System.Drawing.Imaging.ImageFormat.Jpeg)
            Form6.PictureBox1.Image.Dispose()
            Form6.PictureBox2.Image.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Scales the background to cover the screen, then applies the enabled filters in a fixed order
    ''' (grayscale, oil paint, negative). Each filter rewrites the destination file in place, so the
    ''' effects stack. A missing source does nothing.
    ''' </summary>
    Public Sub Image_Fond_seule(ByVal Image_Fond As String, ByVal Destination_path As String)
        Try
            If File.Exists(Image_Fond) Then
                Image_Fond_seule_sans_deformation(Image_Fond, Destination_path)
                If My.Settings.b_Filtre_NB_wallpaper = True Then
                    Noir_et_blanc(Destination_path, Destination_path)
                End If

                If My.Settings.b_Filtre_OP_wallpaper = True Then
                    OilPaint_image(Destination_path, Destination_path)
                End If

                If My.Settings.b_Filtre_NE_wallpaper = True Then
                    Negatif(Destination_path, Destination_path)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Computes a size from the image's aspect ratio and passes it to Deformer_Image. Landscape
    ''' images cover the whole desktop: 4000x2000 on 1920x1080 (ratio 2 &gt; 1.78) becomes
    ''' 2160x1080, while 1600x1200 becomes 1920x1440. Portrait images are fitted to the desktop
    ''' height only: 1000x2000 becomes 540x1080.
    ''' </summary>
    Public Sub Image_Fond_seule_sans_deformation(ByVal Image_Fond As String, ByVal Destination_path As String)
        If File.Exists(Image_Fond) Then
            Dim width_new, width_old, height_old, height_new As Integer
            Dim ratio_new, ratio_image As Double
            Dim image_photo As Image = Image.FromFile(Image_Fond)
            height_old = image_photo.Height
            width_old = image_photo.Width
            ' Only the dimensions are needed, and disposing frees the file before Deformer_Image
            ' reopens it.
            image_photo.Dispose()
            If width_old < height_old Then
                height_new = desktopH
                width_new = (height_new * width_old) / height_old
            Else
                ratio_new = desktopW / desktopH
                ratio_image = width_old / height_old
                If ratio_image > ratio_new Then
                    height_new = desktopH
                    width_new = (height_new * width_old) / height_old
                Else
                    width_new = desktopW
                    height_new = (width_new * height_old) / width_old
                End If
            End If
            Deformer_Image(Image_Fond, width_new, height_new, Destination_path)
        End If
    End Sub

    ''' <summary>
    ''' Places one photo on the prepared background and writes the result to Destination_path. The
    ''' background is first rebuilt into Fond-resize.jpg in the user temp folder. With no background
    ''' file, a generated gray-to-black gradient is used instead.
    ''' </summary>
    Public Sub Image_Fond_Photo(ByVal Source_path As String, ByVal Destination_path As String, ByVal Image_Fond As String)
        If File.Exists(Source_path) Then
            Dim force_random As New System.Random
            Dim W_deformed_border = 150
            Dim H_deformed_border = 150
            Dim Coordonee_x, Coordonee_y As String
            Dim tableau() As String
            Dim v_largeur_photo, v_hauteur_photo, v_largeur_Fond, v_hauteur_Fond As Integer
            Dim Source_path_border As String = My.Settings.Repertoire_Utilisateur_Temp & "Fond-resize.jpg"

            If File.Exists(Image_Fond) = False Then
                Image_Fond = My.Settings.Repertoire_Utilisateur_Temp & "MASK_noir.jpg"
                If File.Exists(Image_Fond) = False Then
                    Masque_Noir(desktopW, desktopH)
                End If
            End If
            ' The scaled background can be larger than the desktop. ecart_X and ecart_Y hold that
            ' overshoot, and half of each is added to the coordinates so the photo stays within
            ' the visible, centred part of the background.
            Image_Fond_seule(Image_Fond, Source_path_border)
            Dim sizeslide As String = Size_Image(Source_path_border)
            tableau = Split(sizeslide, "x")
            v_largeur_Fond = CInt(tableau(0))
            v_hauteur_Fond = CInt(tableau(1))
            Dim ecart_X = v_largeur_Fond - desktopW
            If ecart_X < 0 Then ecart_X = 0
            Dim ecart_Y = v_hauteur_Fond - desktopH
            If ecart_Y < 0 Then ecart_Y = 0
            sizeslide = Size_Image(Source_path)
            tableau = Split(sizeslide, "x")
            v_largeur_photo = CInt(tableau(0))
            v_hauteur_photo = CInt(tableau(1))


            If My.Settings.b_Center_Position = True Then
                image_composite("-gravity center """ & Source_path & """ """ & Source_path_border & """ """ & Destination_path & """")
            Else
                ' When the free width beyond the photo exceeds two 150-pixel margins, x is drawn
                ' between the margins; otherwise anywhere that keeps the photo on screen.
                ' Random.Next needs its upper bound at least its lower bound, so the photo must be
                ' no wider than the desktop. Example: desktop 1920, photo 540, no overshoot gives
                ' x in 150..1229.
                If desktopW - v_largeur_photo - W_deformed_border > W_deformed_border Then
                    Coordonee_x = "+" & (Int(ecart_X / 2) + force_random.Next(W_deformed_border, desktopW - v_largeur_photo - W_deformed_border))
                Else
                    Coordonee_x = "+" & (Int(ecart_X / 2) + force_random.Next(0, desktopW - v_largeur_photo))
                End If
                If desktopH - v_hauteur_photo - H_deformed_border > H_deformed_border Then
                    ' Because & binds looser than +, the offset and the random value are summed
                    ' before "+" is prefixed. For a 1080-high desktop, a 304-high photo and a 360
                    ' overshoot, this gives y = 180 + a value in 150..625.
                    Coordonee_y = "+" & Int(ecart_Y / 2) + force_random.Next(W_deformed_border, desktopH - v_hauteur_photo - H_deformed_border)
                Else
                    Coordonee_y = "+" & Int(ecart_Y / 2) + force_random.Next(0, desktopH - v_hauteur_photo)
                End If
                image_composite("-geometry " & Coordonee_x & Coordonee_y & " """ & Source_path & """ """ & Source_path_border & """ """ & Destination_path & """")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restarts the pile sequence: the slot counter used by Image_Fond_Photo_XY goes back to 0, and
    ''' the caption passed to polaroids is reset.
    ''' </summary>
    Public Sub Reset_Pile_Total()
        nb_pile = 0
        start_pile = True
        Reset_pile = True
        Nom_pile = "ZapBing"
    End Sub

    ''' <summary>
    ''' Chooses the frame style for a pile photo. Choice 5 gives a bevelled edge and 6 gives a
    ''' polaroid captioned with Nom_pile. Choice 4 and every other value give a solid colour border,
    ''' random when the setting is "Random".
    ''' </summary>
    Public Sub Pile_image(ByVal Source_path As String, ByVal Destination_path As String, ByVal choix As Integer)
        Select Case choix
            Case 4
                If My.Settings.color_border = "Random" Then
                    Border2_image(Source_path, Destination_path, color_border_random)
                Else
                    Border2_image(Source_path, Destination_path, My.Settings.color_border)
                End If
            Case 5
                Border1_image(Source_path, Destination_path)
            Case 6
                Polaroid_image(Source_path, Destination_path, Nom_pile)
            Case Else
                If My.Settings.color_border = "Random" Then
                    Border2_image(Source_path, Destination_path, color_border_random)
                Else
                    Border2_image(Source_path, Destination_path, My.Settings.color_border)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Composites the photo directly onto Image_Fond, which is not rescaled here, at a position
    ''' picked by the shared counter nb_pile. The counter is then advanced, so successive calls fill
    ''' successive slots.
    ''' </summary>
    Public Sub Image_Fond_Photo_XY(ByVal Source_path As String, ByVal Destination_path As String, ByVal Image_Fond As String)
        Try
            Dim force_random As New System.Random
            Dim Coordonee_x, Coordonee_y As String
            Dim tableau() As String
            Dim v_largeur_photo, v_hauteur_photo As Integer
            Dim sizeslide As String = Size_Image(Image_Fond)
            tableau = Split(sizeslide, "x")
            Dim v_largeur_Fond As Integer = CInt(tableau(0))
            Dim v_hauteur_Fond As Integer = CInt(tableau(1))
            Dim ecart_X = v_largeur_Fond - desktopW
            If ecart_X < 0 Then ecart_X = 0
            Dim ecart_Y = v_hauteur_Fond - desktopH
            If ecart_Y < 0 Then ecart_Y = 0
            sizeslide = Size_Image(Source_path)
            tableau = Split(sizeslide, "x")
            v_largeur_photo = CInt(tableau(0))
            v_hauteur_photo = CInt(tableau(1))
            Dim W_deformed_border As Integer
            Dim H_deformed_border As Integer
            ' Margins depend on the screen shape: at aspect ratio 1.6 or wider they are 15% of the
            ' width and 5% of the height, otherwise 5% of each. For 1920x1080 (ratio 1.78) that is
            ' 288 and 54 pixels.
            If (desktopW / desktopH) >= 1.6 Then
                W_deformed_border = desktopW * 15 / 100
                H_deformed_border = desktopH * 5 / 100
            Else
                W_deformed_border = desktopW * 5 / 100
                H_deformed_border = desktopH * 5 / 100
            End If

            ' Slots 0 to 8 are top-left, top-right, bottom-right, bottom-left, centre,
            ' middle-right, middle-left, top-centre and bottom-centre. Higher counts place the
            ' photo at random inside the margins. Each coordinate also adds half of any background
            ' overshoot beyond the desktop.
            Select Case nb_pile
                Case 0
                    If v_largeur_Fond - desktopW > 0 Then
                        Coordonee_x = "+" & Int(ecart_X / 2 + W_deformed_border)
                    Else
                        Coordonee_x = "+" & W_deformed_border
                    End If
                    If v_hauteur_Fond - desktopH > 0 Then
                        Coordonee_y = "+" & Int(ecart_Y / 2 + H_deformed_border)
                    Else
                        Coordonee_y = "+" & H_deformed_border
                    End If
                Case 1
                    If v_largeur_Fond - desktopW > 0 Then
                        Coordonee_x = "+" & Int(ecart_X / 2 + desktopW - v_largeur_photo - W_deformed_border)
                    Else
                        Coordonee_x = "+" & (desktopW - v_largeur_photo - W_deformed_border)
                    End If
                    If v_hauteur_Fond - desktopH > 0 Then
                        Coordonee_y = "+" & Int(ecart_Y / 2 + H_deformed_border)
                    Else
                        Coordonee_y = "+" & H_deformed_border
                    End If
                Case 2
                    If v_largeur_Fond - desktopW > 0 Then
                        Coordonee_x = "+" & Int(ecart_X / 2 + desktopW - v_largeur_photo - W_deformed_border)
                    Else
                        Coordonee_x = "+" & (desktopW - v_largeur_photo - W_deformed_border)
                    End If
                    If v_hauteur_Fond - desktopH > 0 Then
                        Coordonee_y = "+" & Int(ecart_Y / 2 + desktopH - v_hauteur_photo - H_deformed_border)
                    Else
                        Coordonee_y = "+" & (desktopH - v_hauteur_photo - H_deformed_border)
                    End If
                Case 3
                    If v_largeur_Fond - desktopW > 0 Then
                        Coordonee_x = "+" & Int(ecart_X / 2 + W_deformed_border)
                    Else
                        Coordonee_x = "+" & W_deformed_border
                    End If
                    If v_hauteur_Fond - desktopH > 0 Then
                        Coordonee_y = "+" & Int(ecart_Y / 2 + desktopH - v_hauteur_photo - H_deformed_border)
                    Else
                        Coordonee_y = "+" & (desktopH - v_hauteur_photo - H_deformed_border)
                    End If
                Case 4
                    If v_largeur_Fond - desktopW > 0 Then
                        Coordonee_x = "+" & Int(ecart_X / 2 + (desktopW / 2) - (v_largeur_photo / 2))
                    Else
                        Coordonee_x = "+" & Int((desktopW / 2) - (v_largeur_photo / 2))
                    End If
                    If v_hauteur_Fond - desktopH > 0 Then
                        Coordonee_y = "+" & Int(ecart_Y / 2 + (desktopH / 2) - (v_hauteur_photo / 2))
                    Else
                        Coordonee_y = "+" & Int((desktopH / 2) - (v_hauteur_photo / 2))
                    End If
                Case 5
                    If v_largeur_Fond - desktopW > 0 Then
                        Coordonee_x = "+" & Int(ecart_X / 2 + desktopW - v_largeur_photo - W_deformed_border)
                    Else
                        Coordonee_x = "+" & (desktopW - v_largeur_photo - W_deformed_border)
                    End If
                    If v_hauteur_Fond - desktopH > 0 Then
                        Coordonee_y = "+" & Int(ecart_Y / 2 + (desktopH / 2) - (v_hauteur_photo / 2))
                    Else
                        Coordonee_y = "+" & Int((desktopH / 2) - (v_hauteur_photo / 2))
                    End If
                Case 6
                    If v_largeur_Fond - desktopW > 0 Then
                        Coordonee_x = "+" & Int(ecart_X / 2 + W_deformed_border)
                    Else
                        Coordonee_x = "+" & W_deformed_border
                    End If
                    If v_hauteur_Fond - desktopH > 0 Then
                        Coordonee_y = "+" & Int(ecart_Y / 2 + (desktopH / 2) - (v_hauteur_photo / 2))
                    Else
                        Coordonee_y = "+" & Int((desktopH / 2) - (v_hauteur_photo / 2))
                    End If
                Case 7
                    If v_largeur_Fond - desktopW > 0 Then
                        Coordonee_x = "+" & Int(ecart_X / 2 + (desktopW / 2) - (v_largeur_photo / 2))
                    Else
                        Coordonee_x = "+" & Int((desktopW / 2) - (v_largeur_photo / 2))
                    End If
                    If v_hauteur_Fond - desktopH > 0 Then
                        Coordonee_y = "+" & Int(ecart_Y / 2 + H_deformed_border)
                    Else
                        Coordonee_y = "+" & H_deformed_border
                    End If
                Case 8
                    If v_largeur_Fond - desktopW > 0 Then
                        Coordonee_x = "+" & Int(ecart_X / 2 + (desktopW / 2) - (v_largeur_photo / 2))
                    Else
                        Coordonee_x = "+" & Int((desktopW / 2) - (v_largeur_photo / 2))
                    End If
                    If v_hauteur_Fond - desktopH > 0 Then
                        Coordonee_y = "+" & Int(ecart_Y / 2 + desktopH - v_hauteur_photo - H_deformed_border)
                    Else
                        Coordonee_y = "+" & (desktopH - v_hauteur_photo - H_deformed_border)
                    End If
                Case Else
                    Coordonee_x = "+" & force_random.Next(Int(ecart_X / 2 + W_deformed_border), Int(ecart_X / 2 + desktopW - v_largeur_photo - W_deformed_border))
                    Coordonee_y = "+" & force_random.Next(Int(ecart_Y / 2 + H_deformed_border), Int(ecart_Y / 2 + desktopH - v_hauteur_photo - H_deformed_border))
            End Select
            ' The counter runs from 0 to 17 and then wraps, giving nine fixed and nine random
            ' placements per cycle. Nom_pile is "ZapBing" only right after a wrap and empty
            ' otherwise, which changes the caption of the next polaroid built through Pile_image.
            If nb_pile > 16 Then
                nb_pile = 0
                Nom_pile = "ZapBing"
            Else
                nb_pile = nb_pile + 1
                Nom_pile = ""
            End If
            image_composite("-geometry " & Coordonee_x & Coordonee_y & " """ & Source_path & """ """ & Image_Fond & """ """ & Destination_path & """")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Creates MASK_noir.jpg in the user temp folder as a W by H gradient from gray80 down to
    ''' black. This is the fallback background used by Image_Fond_Photo.
    ''' </summary>
    Public Sub Masque_Noir(ByVal W As String, ByVal H As String)
        image_convert("-size " & W & "x" & H & " gradient:gray80-black """ & My.Settings.Repertoire_Utilisateur_Temp & "MASK_noir.jpg""")
    End Sub

    ''' <summary>
    ''' Each single-option filter below reads and writes through one convert call, and callers often
    ''' pass the same path for source and destination to edit in place.
    ''' </summary>
    Public Sub Negatif(ByVal Source_path As String, ByVal Destination_path As String)
        image_convert("""" & Source_path & """ -negate """ & Destination_path & """")
    End Sub

    Public Sub Noir_et_blanc(ByVal Source_path As String, ByVal Destination_path As String)
        image_convert("""" & Source_path & """ -type GrayScale """ & Destination_path & """")
    End Sub

    Public Sub OilPaint_image(ByVal Source_path As String, ByVal Destination_path As String)
        image_convert("""" & Source_path & """ -paint 4 """ & Destination_path & """")
    End Sub

    ''' <summary>
    ''' A 6-pixel bevelled edge on a black background, then the optional tilt.
    ''' </summary>
    Public Sub Border1_image(ByVal Source_path As String, ByVal Destination_path As String)
        image_convert("""" & Source_path & """ -background black +raise 6 """ & Destination_path & """")

        Rotate_image(Destination_path)
    End Sub

    ''' <summary>
    ''' -chop removes rows and columns of the border size from the top-left and -splice puts back
    ''' the same amount in the background colour. Repeating this at SouthEast recolours the outer
    ''' band without changing the image size. A second pass paints the outermost 2 pixels black, so
    ''' a 10-pixel setting gives an 8-pixel coloured band inside a 2-pixel black edge.
    ''' </summary>
    Public Sub Border2_image(ByVal Source_path As String, ByVal Destination_path As String, ByVal color As String)
        If color = "Random" Then
            color = color_border_random()
        End If
        Dim cmd As String = My.Settings.size_border & "x" & My.Settings.size_border & "+0+0"
        image_convert("""" & Source_path & """ -background " & color & " -chop " & cmd & " -splice " & cmd & " -gravity SouthEast -chop " & cmd & " -splice " & cmd & " +gravity """ & Destination_path & """")
        cmd = "2x2+0+0"
        image_convert("""" & Destination_path & """ -background black -chop " & cmd & " -splice " & cmd & " -gravity SouthEast -chop " & cmd & " -splice " & cmd & " +gravity """ & Destination_path & """")
        Rotate_image(Destination_path)
    End Sub

    ''' <summary>
    ''' Rotates the file in place by 3 to 7 degrees (Next excludes its upper bound), only when
    ''' rotation is enabled. The sign flips on every call through b_flipflop_rotate, and the corners
    ''' exposed by rotation are filled with transparent background.
    ''' </summary>
    Public Sub Rotate_image(ByVal Source_path As String)
        If My.Settings.b_rotate_bing = True Then

            Dim cmd_rotate As String
            Dim rand_rotate As New System.Random

            If b_flipflop_rotate = True Then
                b_flipflop_rotate = False
                cmd_rotate = "-rotate +" & rand_rotate.Next(3, 8)
            Else
                b_flipflop_rotate = True
                cmd_rotate = "-rotate -" & rand_rotate.Next(3, 8)
            End If
            image_convert("""" & Source_path & """ -background transparent " & cmd_rotate & " """ & Source_path & """")
        End If
    End Sub

    ''' <summary>
    ''' Builds a polaroid-style frame with the given text as its caption, then applies the optional
    ''' tilt. In Pile_image the caption is Nom_pile, not a file name.
    ''' </summary>
    Public Sub Polaroid_image(ByVal Source_path As String, ByVal Destination_path As String, ByVal Fichier_source As String)
        image_convert("-caption """ & Fichier_source & """ """ & Source_path & """ -gravity center -background xc:transparent -polaroid -0 """ & Destination_path & """")
        Rotate_image(Destination_path)
    End Sub

    ''' <summary>
    ''' Picks one of the named ImageMagick colours by drawing an integer from a new Random instance.
    ''' </summary>
    Public Function color_border_random() As String
        Dim random_bord As New Random
        Dim temp As Integer
        Dim Couleur As String
        temp = random_bord.Next(1, 8)
        Select Case temp
            Case 1
                Couleur = "White"
            Case 2
                Couleur = "Black"
            Case 3
                Couleur = "Gray"
            Case 4
                Couleur = "Red3"
            Case 5
                Couleur = "Yellow3"
            Case 6
                Couleur = "Blue3"
            Case 7
                Couleur = "Pink3"
            Case 8
                Couleur = "Green3"
            Case Else
                Couleur = "White"
        End Select
        Return Couleur
    End Function

    ''' <summary>
    ''' Rebuilds the wallpaper list from scratch. ReDim Fond(0) discards earlier entries, and the
    ''' scan appends from index 1. The scroll bar on Form1 is set to span 0..NB_Fond only when that
    ''' form is open.
    ''' </summary>
    Public Sub charger_Fond()
        Try
            NB_Fond = 0
            ReDim Fond(NB_Fond)
            Charger_fond_Repertoire(My.Settings.Repertorie_Wallpapers)
            If Form1_open = True Then
                Form1.VS_Wallpaper.Maximum = NB_Fond
                Form1.VS_Wallpaper.Minimum = 0
                Form1.VS_Wallpaper.Value = 0
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Sub Charger_fond_Repertoire(ByVal ipath As String)
        Try
            scan_fichier_fonds(ipath, "*.jpg")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Searches subfolders recursively for files matching ext. The array grows by one element per
    ''' file with ReDim Preserve, so NB_Fond always equals the highest filled index.
    ''' </summary>
    Public Sub scan_fichier_fonds(ByVal ipath As String, ByVal ext As String)
        Try
            Dim vfichier As String
            Dim vsearch As SearchOption

            If Directory.Exists(ipath) = True Then
                vsearch = SearchOption.AllDirectories
                If Directory.Exists(ipath) Then
                    For Each vfichier In Directory.GetFiles(ipath, ext, vsearch)
                        NB_Fond = NB_Fond + 1
                        ReDim Preserve Fond(NB_Fond)
                        Fond(NB_Fond) = vfichier
                    Next
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fades the alpha channel with a wide blur so the edges become transparent. The result is
    ''' written to temp.png in the user temp folder, which keeps the alpha, and then gets the
    ''' 6-pixel bevel in a second pass. The temp file is shared with the other effects and
    ''' overwritten on each call.
    ''' </summary>
    Public Sub Effet_Around_1(ByVal Source_path As String, ByVal Destination_Path As String)
        Dim cmd As String
        Dim Image_temp As String = My.Settings.Repertoire_Utilisateur_Temp & "temp.png"
        cmd = """" & Source_path & """ -alpha set -virtual-pixel transparent -channel A -blur 0x90  -level 20%%,100%% +channel """ & Image_temp & """"
        image_convert(cmd)
        image_convert("""" & Image_temp & """ -background black +raise 6 """ & Destination_Path & """")
    End Sub

    Public Sub Effet_Around_2(ByVal Source_path As String, ByVal Destination_Path As String)
        Dim cmd As String
        ' The parenthesised clone becomes a gray50 frame with a 20-pixel border, softened by blur.
        ' Blending it onto the photo with HardLight leaves the centre unchanged and shades the
        ' edge.
        cmd = """" & Source_path & """ ( +clone -shave 20x20 -fill gray50 -colorize 100% -mattecolor gray50 -frame 20x20+3+4 -blur 0x2 ) -compose HardLight -composite """ & Destination_Path & """"
        image_convert(cmd)
    End Sub

    Public Sub Effet_Around_3(ByVal Source_path As String, ByVal Destination_Path As String)
        Dim cmd As String
        Dim Image_temp As String = My.Settings.Repertoire_Utilisateur_Temp & "temp.png"
        ' Extracts the alpha channel, roughens it with spread, blur and threshold, then copies it
        ' back as opacity, giving the photo torn-looking transparent edges before the bevel pass.
        cmd = """" & Source_path & """ ( +clone -alpha extract -virtual-pixel black -spread 70 -blur 0x3 -threshold 10%% -spread 70 -blur 0x.7 ) -alpha off -compose Copy_Opacity -composite """ & Image_temp & """"
        image_convert(cmd)
        image_convert("""" & Image_temp & """ -background black +raise 6 """ & Destination_Path & """")
    End Sub

    Public Sub Effet_Around_4(ByVal Source_path As String, ByVal Destination_Path As String)
        Dim cmd As String
        Dim Image_temp As String = My.Settings.Repertoire_Utilisateur_Temp & "temp.png"
        ' Layers a blurred, brightened copy with white-bordered masks cut 40 pixels in and screens
        ' the result over the photo. This gives a soft light frame, which is saved to temp.png and
        ' then bevelled.
        cmd = """" & Source_path & """ ( +clone -blur 0x3 +level 20%%,100%% ) ( +clone -gamma 0 -shave 40x40 -bordercolor white -border 40x40 ) -composite ( +clone -gamma 0 -shave 40x40 -bordercolor white -border 1x1 -bordercolor black -border 40x40 ) -compose screen -composite """ & Image_temp & """"
        image_convert(cmd)
        image_convert("""" & Image_temp & """ -background black +raise 6 """ & Destination_Path & """")
    End Sub
End Module
