''' <summary>
''' Each image's position in the list is its index, so the order of the Add calls must not change.
''' </summary>
Friend NotInheritable Class ImageListLoader

  Friend Shared Sub LoadImages(ByVal imageList As ImageList)
    ' The depth is set before any image is added, so every image is held at 32 bits per pixel.
    imageList.ColorDepth = ColorDepth.Depth32Bit
    ' Clearing first stops repeated calls from appending a second set of images.
    imageList.Images.Clear()
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage08()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage04()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage17()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage03()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage14()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage11()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage15()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage07()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage02()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage09()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage01()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage05()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage13()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage06()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage16()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage10()))
    imageList.Images.Add(New Bitmap(ResourceImages.GetImage12()))
  End Sub

End Class
