' Translates the visible text of a Windows Forms control tree from in-memory language tables,
' resizes and re-encodes images, and names the running Windows platform. traducir first hands the
' children to TranslateControls and then handles the control's own text. Both look strings up in
' gg_dsIdiomas with DataTable.Select. When the language is "esp", strings not found there are
' written to the paraulesconstants table through gg_cnIdiomas and the shared CurrentCommand.
' AddImage uses IsCMYK, which relies on getImageFlags, and ConvertCMYK to get an RGB bitmap before
' scaling and saving it as JPEG. redimensionarImagenContenedor independently fits an image inside
' a box.
Imports System.IO
Imports System.Drawing.Imaging
Imports App.Text

Namespace DataLayer
Partial Public Class DL_General


    Public Shared Sub traducir(ByVal control As Control)
        ' When the idiomas_cat table is not loaded, nothing is translated or recorded, not even
        ' the child controls.
        If gg_dsIdiomas.Tables("idiomas_cat") Is Nothing Then Exit Sub
        ' Children are handled first, and even when this control's own text is blank.
        TranslateControls(control)

        If control.Text.Trim.Length = 0 Then Exit Sub

        Dim f As DataRow()

        ' Single quotes are doubled so the text can sit inside the filter literal; for example,
        ' O'Brien becomes paraulaDefecte='O''Brien'. Only the first matching row is used, and its
        ' column 1 holds the translation.
        f = gg_dsIdiomas.Tables("paraulesConstants").Select("paraulaDefecte='" & control.Text.Replace("'", "''") & "'")

        ' Once a row exists the method ends here, whether or not the translation was usable, so a
        ' string already known is never recorded again; a null or blank translation leaves the
        ' text as it is.
        If f.Length > 0 Then

            'Solo apecimos la traduccion si no está vacia
            If Not f(0)(1) Is DBNull.Value Then

                Dim traduccion As String

                traduccion = f(0)(1)

                'miramos la traduccion
                If traduccion.Trim.Length > 0 Then control.Text = traduccion

            End If
            Exit Sub
        End If

        'Si el control no tiene texto, no traducimos nada
        If control.Text.Trim.Length <= 0 Then Exit Sub

        'En el caso de los textbox de numeros
        If IsNumeric(control.Text) Then Exit Sub

        'Para el caso de las fechas
        If IsDate(control.Text) Then Exit Sub

        'Solo grabamos las que no existen
        If gg_LanguageDeco <> "esp" Then Exit Sub


        ' This is reached only for text that is missing from the cached table, is neither numeric
        ' nor a date, and only when gg_LanguageDeco is "esp". The COUNT is needed because rows
        ' inserted here are not added to gg_dsIdiomas, so the same text shows up as missing again
        ' on later calls.
        If gg_cnIdiomas.State = ConnectionState.Closed Then gg_cnIdiomas.Open()
        CurrentCommand = gg_cnIdiomas.CreateCommand
        CurrentCommand.CommandText = "SELECT COUNT(*) FROM paraulesconstants WHERE paraulaDefecte=@palabra"
        Dim parametro = CurrentCommand.CreateParameter()
        parametro.ParameterName = "@palabra"
        ' The text is passed as a parameter value rather than placed in the SQL string.
        parametro.Value = control.Text
        CurrentCommand.Parameters.Add(parametro)
        Dim numReg As Integer
        numReg = CurrentCommand.ExecuteScalar
        If numReg = 0 Then
            'grabamos las palabras que no existe
            CurrentCommand.CommandText = "INSERT INTO paraulesconstants VALUES(`NULL`,@palabra)"
            ' The same command object is reused, so the @palabra parameter added for the COUNT is
            ' still bound for the INSERT.
            CurrentCommand.ExecuteNonQuery()
        End If
        ' The connection is opened and closed once for each string that is checked.
        gg_cnIdiomas.Close()

    End Sub

    ''' <summary>
    ''' Walks c.Controls depth first and translates each descendant's Text, but never c itself. For
    ''' ListView controls it also translates every column header. Unknown strings are recorded in
    ''' the same way as in traducir.
    ''' </summary>
    Private Shared Sub TranslateControls(ByVal c As Control)
        Dim palabra As String
        Dim f As DataRow()
        For Each c1 As Control In c.Controls
            If c1.HasChildren Then
                ' The recursion runs before the child's own text, so the deepest controls are
                ' translated first.
                TranslateControls(c1)
            End If

            If TypeOf c1 Is ListView Then
                ' Column headers are looked up in Mensajes_cat by mensajeDefecte, but unknown
                ' headers are recorded into paraulesconstants.
                For i = 0 To CType(c1, ListView).Columns.Count - 1
                    palabra = CType(c1, ListView).Columns(i).Text

                    f = gg_dsIdiomas.Tables("Mensajes_cat").Select("mensajeDefecte='" & palabra.Replace("'", "''") & "'")

                    If f.Length > 0 Then

                        'Solo apecimos la traduccion si no está vacia
                        If Not f(0)(1) Is DBNull.Value Then

                            'miramos la traduccion
                            If f(0)(1).Trim.Length > 0 Then CType(c1, ListView).Columns(i).Text = f(0)(1)

                        End If
                    Else
                        ' Continue For here moves on to the next column of the same ListView, not
                        ' to the next control.
                        If palabra.Trim.Length = 0 Then Continue For
                        'En el caso de los textbox de numeros
                        If IsNumeric(palabra) Then Continue For

                        'Para el caso de las fechas
                        If IsDate(palabra) Then Continue For

                        'Solo grabamos las que no existen
                        If gg_LanguageDeco = "esp" Then


                            If gg_cnIdiomas.State = ConnectionState.Closed Then gg_cnIdiomas.Open()
                            CurrentCommand = gg_cnIdiomas.CreateCommand
                            CurrentCommand.CommandText = "SELECT COUNT(*) FROM paraulesconstants WHERE paraulaDefecte=@palabra"
                            Dim parametro = CurrentCommand.CreateParameter()
                            parametro.ParameterName = "@palabra"
                            parametro.Value = palabra
                            CurrentCommand.Parameters.Add(parametro)
                            Dim numReg As Integer
                            numReg = CurrentCommand.ExecuteScalar
                            If numReg = 0 Then
                                'grabamos las palabras que no existe
                                CurrentCommand.CommandText = "INSERT INTO paraulesconstants VALUES(`NULL`,@palabra)"
                                CurrentCommand.ExecuteNonQuery()
                            End If
                            gg_cnIdiomas.Close()

                        End If
                    End If

                Next
            End If
            ' This runs for every child, ListViews included, so a ListView's own Text is looked up
            ' as well.
            f = gg_dsIdiomas.Tables("paraulesConstants").Select("paraulaDefecte='" & c1.Text.Replace("'", "''") & "'")

            If f.Length > 0 Then

                'Solo apecimos la traduccion si no está vacia
                If Not f(0)(1) Is DBNull.Value Then

                    'miramos la traduccion
                    If f(0)(1).Trim.Length > 0 Then c1.Text = f(0)(1)

                End If
            Else
                ' Blank, numeric or date text moves on to the next child control without touching
                ' the database.
                If c1.Text.Trim.Length = 0 Then Continue For
                'En el caso de los textbox de numeros
                If IsNumeric(c1.Text) Then Continue For

                'Para el caso de las fechas
                If IsDate(c1.Text) Then Continue For

                'Solo grabamos las que no existen
                If gg_LanguageDeco = "esp" Then


                    If gg_cnIdiomas.State = ConnectionState.Closed Then gg_cnIdiomas.Open()
                    CurrentCommand = gg_cnIdiomas.CreateCommand
                    CurrentCommand.CommandText = "SELECT COUNT(*) FROM paraulesconstants WHERE paraulaDefecte=@palabra"
                    Dim parametro = CurrentCommand.CreateParameter()
                    parametro.ParameterName = "@palabra"
                    parametro.Value = c1.Text
                    CurrentCommand.Parameters.Add(parametro)
                    Dim numReg As Integer
                    numReg = CurrentCommand.ExecuteScalar
                    If numReg = 0 Then
                        'grabamos las palabras que no existe
                        CurrentCommand.CommandText = "INSERT INTO paraulesconstants VALUES(`NULL`,@palabra)"
                        CurrentCommand.ExecuteNonQuery()
                    End If
                    gg_cnIdiomas.Close()

                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Shrinks an image to fit a container while keeping its aspect ratio. For example, 800x600
    ''' into 400x400 gives relacionAnch 0.5 and relacionAlt about 0.667; the smaller ratio gives
    ''' 400x300.
    ''' </summary>
    Public Shared Function redimensionarImagenContenedor(ByVal imagen As Image, ByVal anchoContenedor As Integer, ByVal altoContenedor As Integer, ByVal resolucion As Integer) As Image
        Dim miThumbnail As System.Drawing.Bitmap

        Dim altoImagen As Integer
        Dim anchoImagen As Integer
        Dim alto As Integer
        Dim ancho As Integer
        Dim relacionA As Double = 1
        Dim relacionAlt As Double = 1
        Dim relacionAnch As Double = 1

        Try
            'Si el contenedor no es más pequeña que la imagen, devolvemos la imagen sin redimensionar
            If imagen.Height <= altoContenedor And imagen.Width <= anchoContenedor Then
                Return imagen
            End If

            'Si el contenedor es más pequeña que la imagen, hay que redimensionar
            anchoImagen = imagen.Width
            altoImagen = imagen.Height

            ''Relación de altos y anchos para redimensionar
            relacionAnch = anchoContenedor / anchoImagen
            relacionAlt = altoContenedor / altoImagen


            ''cogemos la relación más pequeña
            ''para que la imagen se quede dentro del contenedor
            If relacionAnch < relacionAlt Then
                ' Assigning a Double to an Integer rounds to the nearest whole number.
                alto = altoImagen * relacionAnch
                ancho = anchoImagen * relacionAnch

            Else
                alto = altoImagen * relacionAlt
                ancho = anchoImagen * relacionAlt
            End If

            ' If rounding gives a zero side, the Bitmap constructor throws and the caller gets
            ' Nothing. For example, 1000x1 into 100x100 gives a height of 0.
            miThumbnail = New System.Drawing.Bitmap(ancho, alto)

            Dim imaginGraphic = System.Drawing.Graphics.FromImage(miThumbnail)
            imaginGraphic.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
            imaginGraphic.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            imaginGraphic.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic

            imaginGraphic.DrawImage(imagen, 0, 0, ancho, alto)
            Dim memStream As New IO.MemoryStream
            miThumbnail.Save(memStream, System.Drawing.Imaging.ImageFormat.Bmp)
            imaginGraphic.Dispose()
            miThumbnail.Dispose()
            ' The returned image is decoded from memStream, so it does not depend on the disposed
            ' thumbnail. The stream is left open, which Image.FromStream needs for as long as the
            ' image is in use.
            imagen = Image.FromStream(memStream)

            Return imagen

        Catch objError As Exception
            ' Any exception, including a null imagen, gives Nothing, so callers must check the
            ' result.
            Return Nothing
        End Try


    End Function


    ''' <summary>
    ''' Note that the parameter order is MaxHeight and then MaxWidth. Example: a 2000x1000 image
    ''' with MaxHeight 500 and MaxWidth 800 gives height ratio 0.5 and width ratio 0.4; the smaller,
    ''' 0.4, yields 800x400.
    ''' </summary>
    Public Shared Function AddImage(ByVal MyFile As Image, ByVal MaxHeight As Integer, ByVal MaxWidth As Integer, Optional ByVal redimensionar As Boolean = True) As MemoryStream

        Try
            Dim MyBitmap As Bitmap
            Dim newBitmap As Bitmap
            ' Convierto la imagen en colores RGB
            MyBitmap = New Bitmap(MyFile)
            ' The colour-space flags are read from the original MyFile. ConvertCMYK disposes the
            ' bitmap passed to it and returns a new one, which replaces MyBitmap.
            If IsCMYK(MyFile) = True Then
                MyBitmap = ConvertCMYK(MyBitmap)

            End If
            If redimensionar Then
                If MyBitmap.Height > MaxHeight Or MyBitmap.Width > MaxWidth Then

                    Dim thumbnail_percent_low_H As Double = (Convert.ToDouble(MaxHeight) / Convert.ToDouble(MyBitmap.Height))
                    Dim thumbnail_percent_low_W As Double = (Convert.ToDouble(MaxWidth) / Convert.ToDouble(MyBitmap.Width))

                    Dim thumbnail_percent_low As Double
                    If thumbnail_percent_low_H > thumbnail_percent_low_W Then
                        thumbnail_percent_low = thumbnail_percent_low_W
                    Else
                        thumbnail_percent_low = thumbnail_percent_low_H
                    End If

                    Dim new_thumbnail_height As Integer = Convert.ToInt32(MyBitmap.Height * thumbnail_percent_low)
                    Dim new_thumbnail_width As Integer = Convert.ToInt32(MyBitmap.Width * thumbnail_percent_low)

                    ' This constructor draws a scaled copy; Convert.ToInt32 rounds half to even.
                    newBitmap = New Bitmap(MyBitmap, new_thumbnail_width, new_thumbnail_height)
                Else
                    newBitmap = New Bitmap(MyBitmap)

                End If
            Else
                newBitmap = New Bitmap(MyBitmap)

            End If

            ' This changes only the resolution metadata, never the pixel size.
            If newBitmap.HorizontalResolution > 72 Or newBitmap.VerticalResolution > 72 Then
                newBitmap.SetResolution(72, 72)
            End If
            Dim memStream As New IO.MemoryStream
            ' The stream is not rewound after Save, so a reader must seek to the start first.
            newBitmap.Save(memStream, System.Drawing.Imaging.ImageFormat.Jpeg)
            MyBitmap.Dispose()
            newBitmap.Dispose()
            ' On success the caller's image is disposed and can no longer be used. When an
            ' exception occurs, Nothing is returned and MyFile is not disposed.
            MyFile.Dispose()
            Return memStream
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Public Shared Function getImageFlags(ByVal MyImage As Image) As String
        Dim imgFlags As ImageFlags
        ' Convierto un entero a (System.Drawing.Imaging.ImageFlags) pasando previamente su valor a un String
        imgFlags = CType([Enum].Parse(GetType(ImageFlags), MyImage.Flags.ToString()), ImageFlags)
        Return imgFlags.ToString
    End Function
    Public Shared Function IsCMYK(ByVal MyImage As Image) As Boolean
        ' A match on either colour-space name in the flag list counts as CMYK.
        If (getImageFlags(MyImage).IndexOf("ColorSpaceCmyk") > -1 Or getImageFlags(MyImage).IndexOf("ColorSpaceYcck") > -1) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Redraws the bitmap onto a new 24bpp RGB bitmap and returns a copy of it. The input bitmap is
    ''' disposed, so callers must use only the returned one.
    ''' </summary>
    Public Shared Function ConvertCMYK(ByVal MyBitmap As Bitmap) As Bitmap
        Dim newBitmap As New Bitmap(MyBitmap.Width, MyBitmap.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim myGraphics As Graphics = Graphics.FromImage(newBitmap)
        myGraphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        myGraphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        myGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        Dim ourRect As New Rectangle(0, 0, MyBitmap.Width, MyBitmap.Height)
        myGraphics.DrawImage(MyBitmap, ourRect)

        Dim myFinalBitmap As Bitmap
        ' The copy lets the intermediate bitmap be disposed together with its Graphics object.
        myFinalBitmap = New Bitmap(newBitmap)
        'Nos aseguramos que no haya referencias libres antes de salir 
        myGraphics.Dispose()
        newBitmap.Dispose()
        MyBitmap.Dispose()
        Return myFinalBitmap
    End Function

    ''' <summary>
    ''' The default "Windows" is kept for any platform or version number not listed below.
    ''' </summary>
    Public Shared Function getOSVersion() As String
        Dim OSVersion As String
        OSVersion = "Windows"
        Try
            Select Case Environment.OSVersion.Platform
                Case PlatformID.Win32S

                    ' Windows 3.1 
                    OSVersion = "Windows 3.1"

                Case PlatformID.Win32Windows

                    ' Windows 95, Windows 98, Windows ME 
                    Select Case Environment.OSVersion.Version.Minor

                        Case 0
                            OSVersion = "Windows 95"

                        Case 10
                            OSVersion = "Windows 98"

                        Case 90
                            OSVersion = "Windows Me"
                        Case Else
                            OSVersion = "Windows"

                    End Select

                Case PlatformID.Win32NT

                    ' Every major version 6 is reported as Vista. Any major version above 6 gives
                    ' "Windows NT", and major 5 with a minor version above 2 keeps "Windows".
                    Select Case Environment.OSVersion.Version.Major

                        Case 3
                            OSVersion = "Windows NT 3.51"

                        Case 4
                            OSVersion = "Windows NT 4.0"

                        Case 5

                            Select Case Environment.OSVersion.Version.Minor

                                Case 0
                                    OSVersion = "Windows 2000"

                                Case 1
                                    OSVersion = "Windows XP"

                                Case 2
                                    OSVersion = "Windows 2003"

                            End Select

                        Case 6
                            OSVersion = "Windows Vista"

                        Case Else
                            OSVersion = "Windows NT"

                    End Select

                Case PlatformID.WinCE

                    ' Windows CE 
                    OSVersion = "Windows CE"

            End Select

            Return OSVersion
        Catch ex As Exception
            Return "Windows"
        End Try

    End Function

End Class
End Namespace
