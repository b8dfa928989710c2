Imports System
Imports System.Runtime.InteropServices
''' <summary>
''' Wraps the Windows CE PlaySound function from coredll.dll.
''' </summary>
Public Class SoundHelpers
    Public Declare Function PlaySound Lib "coredll.dll" _
      Alias "PlaySound" (ByVal szSound As String, ByVal hMod As IntPtr, ByVal flags As _
      PlaySoundFlags) As Integer

    ''' <summary>
    ''' Flags lets values be combined with Or. For example, SND_ASYNC Or SND_FILENAME = 131073 plays
    ''' a file by name without blocking.
    ''' </summary>
    <Flags()> _
    Public Enum PlaySoundFlags As Integer
        SND_SYNC = 0 ' play synchronously (default)
        SND_ASYNC = 1 ' play asynchronously 
        SND_NODEFAULT = 2 ' silence not default, if sound not found 
        SND_MEMORY = 4 ' pszSound points to a memory file
        SND_LOOP = 8 ' loop the sound until next sndPlaySound 
        SND_NOSTOP = 16 ' don't stop any currently playing sound 
        SND_NOWAIT = &H2000 ' don't wait if the driver is busy 
        SND_ALIAS = 65536 ' name is a registry alias 
        SND_ALIAS_ID = 1114112 ' alias is a predefined ID
        SND_FILENAME = 131072 ' name is file name 
        SND_RESOURCE = 262148 ' name is resource name or atom 
    End Enum
End Class
