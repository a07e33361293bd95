Partial Class myPictureBox
    ''' <summary>
    ''' Whether this bullet is the one to insert; InsertBullets keeps it exclusive across both tabs.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return selectedValue
        End Get
        Set(ByVal value As Boolean)
            selectedValue = value
        End Set
    End Property
End Class
