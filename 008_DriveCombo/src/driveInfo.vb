' Holds the letter, description and image index of one drive as plain get/set properties. The
' string fields start empty and the index starts at zero, so each getter returns a value even
' before its setter is called.
Option Explicit On 
Friend Class driveInfo
    Private m_DriveLetter As String = ""
    Private m_DriveDescription As String = ""
    Private m_DriveImage As Integer = 0

    Friend Property DriveLetter() As String
        Get
            Return m_DriveLetter
        End Get
        Set(ByVal Value As String)
            m_DriveLetter = Value
        End Set
    End Property


    Friend Property DriveDescription() As String
        Get
            Return m_DriveDescription
        End Get
        Set(ByVal Value As String)
            m_DriveDescription = Value
        End Set
    End Property

    Friend Property DriveImage() As Integer
        Get
            Return m_DriveImage
        End Get
        Set(ByVal Value As Integer)
            m_DriveImage = Value
        End Set
    End Property
End Class
