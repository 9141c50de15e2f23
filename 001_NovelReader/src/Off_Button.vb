Namespace Off_Button
    ''' <summary>
    ''' A flat picture button with three states: img at rest, img_on under the mouse and img_click
    ''' while pressed, over the background picture img_back. filename and folder name a picture file
    ''' that replaces img when both are set and the file exists.
    ''' </summary>
    Public Class off_button
        Inherits Button

        Private mImg As Image
        Private mImgBack As Image
        Private mFilename As String
        Private mFolder As String

        Public Property img_on As Image
        Public Property img_click As Image

        Public Property img() As Image
            Get
                Return mImg
            End Get
            Set(ByVal value As Image)
                mImg = value
                Me.Image = value
            End Set
        End Property

        Public Property img_back() As Image
            Get
                Return mImgBack
            End Get
            Set(ByVal value As Image)
                mImgBack = value
                If value IsNot Nothing Then Me.BackgroundImage = value
            End Set
        End Property

        Public Property filename() As String
            Get
                Return mFilename
            End Get
            Set(ByVal value As String)
                mFilename = value
                loadImageFile()
            End Set
        End Property

        Public Property folder() As String
            Get
                Return mFolder
            End Get
            Set(ByVal value As String)
                mFolder = value
                loadImageFile()
            End Set
        End Property

        Private Sub loadImageFile()
            If mFilename <> "" AndAlso mFolder <> "" AndAlso IO.File.Exists(IO.Path.Combine(mFolder, mFilename)) Then
                img = Image.FromFile(IO.Path.Combine(mFolder, mFilename))
            End If
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            If img_on IsNot Nothing Then Me.Image = img_on
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            Me.Image = mImg
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal mevent As MouseEventArgs)
            MyBase.OnMouseDown(mevent)
            If img_click IsNot Nothing Then Me.Image = img_click
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal mevent As MouseEventArgs)
            MyBase.OnMouseUp(mevent)
            Me.Image = If(img_on, mImg)
        End Sub
    End Class
End Namespace
