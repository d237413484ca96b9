' Identifies the running core library by matching the end of the name of the assembly that defines
' Integer against a fixed hex string. Each method checks its own string, so on any other core
' library both return False.
Imports System
Imports System.Reflection


Namespace DataSet1Util
    Public Class DesignerUtil


        Public Shared Function IsDesignTime() As Boolean

            Dim coreAssembly As Assembly = GetType(Integer).Assembly

            If Not coreAssembly Is Nothing Then
                ' An assembly's FullName ends with its public key token. ToUpper lets a lowercase
                ' token still match this uppercase constant.
                If coreAssembly.FullName.ToUpper.EndsWith("B77A5C561934E089") Then
                    Return True
                End If
            End If

            Return False

        End Function

        Public Shared Function IsRunTime() As Boolean

            Dim coreAssembly As Assembly = GetType(Integer).Assembly

            If Not coreAssembly Is Nothing Then
                If coreAssembly.FullName.ToUpper.EndsWith("969DB8053D3322AC") Then
                    Return True
                End If
            End If

            Return False

        End Function

    End Class
End Namespace
