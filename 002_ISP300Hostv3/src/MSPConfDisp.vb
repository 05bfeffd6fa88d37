Option Explicit On
Option Strict On

Partial Public Class MSPClass

    <Serializable()> _
    Public Structure MSPConfDisp
        Public EraseMode As EraseMode_t
    End Structure

End Class
