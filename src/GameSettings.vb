''' <summary>
''' Holds the game's options as plain settable properties, shared through one lazily created object
''' returned by Instance. The two list properties start as empty lists rather than Nothing. The
''' other properties keep their type defaults until assigned, and this class does no loading or
''' saving.
''' </summary>
Public Class GameSettings
    Public Property Fullscreen As Boolean

    Public Property FpsLimit As Integer

    Public Property MasterVolume As Integer

    Public Property MusicVolume As Integer

    Public Property AtmoSound As Integer

    Public Property EreignisSound As Integer

    Public Property PlaylistEnabled As Boolean

    Public Property PlaylistFiles As New List(Of String)

    Public Property PlaylistMode As String

    Public Property Titelmusik As Boolean

    Public Property PlaylistAktiv As New List(Of Boolean)

    Public Property WetterImSpielAktualisieren As Boolean

    Public Property Autosave As String

    Public Property AktuelleStadt As String

    Private Shared _instance As GameSettings

    Public Shared ReadOnly Property Instance As GameSettings
        Get
            If _instance Is Nothing Then _instance = New GameSettings()
            Return _instance
        End Get
    End Property
End Class
