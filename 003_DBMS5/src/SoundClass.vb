Imports System
Imports System.IO
Imports System.Reflection

Imports System.Runtime.InteropServices

Imports PictureDBLibrary.GeneralModule

''' <summary>
''' Plays WAV data embedded as a manifest resource straight from memory through winmm PlaySound.
''' </summary>
Public Class SoundClass

    '--> For PlaySound function
    Public Const SND_ASYNC As Int32 = &H1
    Public Const SND_SYNC As Int32 = &H2

    Public Const SND_MEMORY As Int32 = &H4

    Declare Function PlaySound Lib "winmm.dll" Alias "PlaySound" (ByVal data As Byte(), ByVal hMod As IntPtr, ByVal dwFlags As Int32) As Boolean

    ' Keeps the sound image of the current asynchronous playback fixed in memory until the next call replaces it.
    Private Shared pinnedSound As GCHandle
    ' Flags for PlaySound()

    Shared Sub PlayWavResource(ByVal wav As String, Optional ByVal Synchronous As Boolean = False)

        ' This code assumes the wav file is compiled as an 
        ' embedded resource and can be read from a stream.

        Dim thisDLL As System.Reflection.Assembly
        Dim TempStr As String
        Dim s As System.IO.Stream
        Dim name As String

        thisDLL = System.Reflection.Assembly.GetExecutingAssembly

        name = thisDLL.GetName.Name.ToString


        ' The resource looked up is this fixed prefix, a dot and wav, not the assembly name read
        ' above.
        TempStr = "FastLookEXE"
        name = TempStr

        s = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(name & "." & wav)
        ' When no resource matches, nothing plays and no error is raised.
        If Not s Is Nothing AndAlso s.CanRead Then
            ' SND_MEMORY makes PlaySound take the whole sound image from this array, so the
            ' resource is read in full first.
            Dim fileBytes = New Byte(s.Length) {}
            s.Read(fileBytes, 0, CType(Int(s.Length), Integer))

            If Synchronous Then
                PlaySound(fileBytes, IntPtr.Zero, SoundClass.SND_MEMORY Or SoundClass.SND_SYNC)
                If pinnedSound.IsAllocated Then pinnedSound.Free()
            Else
                Dim handle As GCHandle = GCHandle.Alloc(fileBytes, GCHandleType.Pinned)
                PlaySound(fileBytes, IntPtr.Zero, SoundClass.SND_MEMORY Or SoundClass.SND_ASYNC)
                If pinnedSound.IsAllocated Then pinnedSound.Free()
                pinnedSound = handle
            End If
            s.Dispose()
        End If
    End Sub

End Class
