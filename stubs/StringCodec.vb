' Stand-in for the string decoder of the tool that hid some of the library's strings. That tool is
' outside code and cannot be had here: this stand-in decodes nothing and returns an empty string.
Namespace Global.StringCodec
    Friend Class StringDecoder
        Public Shared Function Decode(ByVal encoded As String) As String
            Return ""
        End Function
    End Class
End Namespace
