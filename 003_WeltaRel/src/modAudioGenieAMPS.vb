Module modAudioGenieAMPS

    '---------------------------------------------------------------------------------------
    ' Module    : modAudioGenieAMPS
    ' Purpose   : Get information about audio formats
    '
    '
    Public Function AudioFormatToText(ByVal index As Integer) As String
       'Convert index value into display string
       Dim ReturnValue As String

       ' Codes -1 through 9 each map to a name. Any other value, including codes above 9, yields
       ' "Error" instead of throwing.
       Select Case index

          Case -1 'Not found
             ReturnValue = "Not found"
          Case 0 'Unknown
             ReturnValue = "Unknown"
          Case 1 ' MP3 (default)
             ReturnValue = "MP3"
          Case 2 ' WMA
             ReturnValue = "WMA"
          Case 3 ' Monkey audio
             ReturnValue = "MONKEY"
          Case 4 ' Flac
             ReturnValue = "FLAC"
          Case 5 ' Wav
             ReturnValue = "WAV"
          Case 6 ' ogg vorbis
             ReturnValue = "OGG VORBIS"
          Case 7 'mpp
             ReturnValue = "MPP"
          Case 8 'AAC
             ReturnValue = "AAC"
          Case 9 'MP4/M4A
             ReturnValue = "MP4/M4A"
          Case Else
             ReturnValue = "Error"

       End Select

       ' The result is never empty, so callers can show it without a null check.
       Return ReturnValue


    End Function


 
End Module
