' Builds a plain-text diagnostic report for an exception. The report starts with a General
' Information block describing the machine, process and user. It then adds one numbered block for
' each exception in the InnerException chain. The shared Get method drives both private builders
' through a single private instance and joins their output. In each block, every heading is
' underlined with the asterisk separator, and every line after a line break is indented with a
' tab.
Imports System.Reflection
Imports System.Security.Principal
Imports System.Text

Namespace Management
    Public Class ExceptionInfo
        ''' <summary>
        ''' Inserted after every CrLf in each section, so continuation lines of the report are
        ''' tab-indented.
        ''' </summary>
        Private Const _indent As String = vbTab
        Private Const _textSeparator As String = "*********************************************"

        ''' <summary>
        ''' Sole instance, created once; the private constructor keeps callers on the shared Get
        ''' entry point.
        ''' </summary>
        Private Shared ReadOnly _instance As New ExceptionInfo


        Private Sub New()
        End Sub

        ''' <summary>
        ''' Returns the general block followed by the exception chain; if exception is Nothing, the
        ''' chain loop never runs and only the general block is returned.
        ''' </summary>
        Public Shared Function [Get](ByVal exception As Exception) As String
            ' 出力テキストの作成
            Dim builder As New StringBuilder

            builder.Length = 0

            builder.Append(_instance.getGeneralInformation())
            builder.Append(_instance.getExceptionInformation(exception))

            Return builder.ToString
        End Function


        Private Function getGeneralInformation() As String
            ' 一般情報を取得する
            Dim builder As New StringBuilder

            builder.Length = 0

            builder.AppendLine()
            builder.AppendLine("General Information")
            builder.AppendLine(_textSeparator)


            builder.Append("MachineName: ")
            ' Each field has its own Try so one failure does not abort the report: a
            ' SecurityException writes PERMISSION_DENIED, any other exception writes
            ' INFOACCESS_EXCEPTION, and the label already appended stays in place.
            Try
                builder.AppendLine(Environment.MachineName)
            Catch ex As System.Security.SecurityException
                builder.AppendLine("PERMISSION_DENIED")
            Catch
                builder.AppendLine("INFOACCESS_EXCEPTION")
            End Try

            builder.Append("TimeStamp: ")
            Try
                builder.AppendLine(DateTime.Now.ToString)
            Catch ex As System.Security.SecurityException
                builder.AppendLine("PERMISSION_DENIED")
            Catch
                builder.AppendLine("INFOACCESS_EXCEPTION")
            End Try

            builder.Append("OSInfo: ")
            Try
                builder.AppendLine(String.Format("{0} {1} {2}", My.Computer.Info.OSFullName, My.Computer.Info.OSPlatform, My.Computer.Info.OSVersion))
            Catch ex As System.Security.SecurityException
                builder.AppendLine("PERMISSION_DENIED")
            Catch
                builder.AppendLine("INFOACCESS_EXCEPTION")
            End Try

            builder.Append("PhysicalMemory (Available / Total): ")
            Try
                ' "#,##0" adds group separators with no decimals, so 8589934592 becomes
                ' 8,589,934,592 under a culture that uses commas.
                builder.AppendLine(String.Format("{0} / {1} Byte", Format(My.Computer.Info.AvailablePhysicalMemory, "#,##0"), Format(My.Computer.Info.TotalPhysicalMemory, "#,##0")))
            Catch ex As System.Security.SecurityException
                builder.AppendLine("PERMISSION_DENIED")
            Catch
                builder.AppendLine("INFOACCESS_EXCEPTION")
            End Try

            builder.Append("FullName: ")
            Try
                builder.AppendLine(System.Reflection.Assembly.GetExecutingAssembly.FullName)
            Catch ex As System.Security.SecurityException
                builder.AppendLine("PERMISSION_DENIED")
            Catch
                builder.AppendLine("INFOACCESS_EXCEPTION")
            End Try

            builder.Append("AppDomainName: ")
            Try
                builder.AppendLine(System.AppDomain.CurrentDomain.FriendlyName)
            Catch ex As System.Security.SecurityException
                builder.AppendLine("PERMISSION_DENIED")
            Catch
                builder.AppendLine("INFOACCESS_EXCEPTION")
            End Try

            builder.Append("ThreadIdentity: ")
            Try
                builder.AppendLine(System.Threading.Thread.CurrentPrincipal.Identity.Name)
            Catch ex As System.Security.SecurityException
                builder.AppendLine("PERMISSION_DENIED")
            Catch
                builder.AppendLine("INFOACCESS_EXCEPTION")
            End Try

            builder.Append("WindowsIdentity: ")
            Try
                builder.AppendLine(WindowsIdentity.GetCurrent.Name)
            Catch ex As System.Security.SecurityException
                builder.AppendLine("PERMISSION_DENIED")
            Catch
                builder.AppendLine("INFOACCESS_EXCEPTION")
            End Try

            ' Indents every line that follows a CrLf, so "\r\nA\r\nB\r\n" becomes
            ' "\r\n\tA\r\n\tB\r\n\t"; the leading blank line stays unindented.
            Return builder.Replace(vbCrLf, vbCrLf & _indent).ToString
        End Function

        Private Function getExceptionInformation(ByVal exception As Exception) As String
            Dim currentException As Exception
            Dim exceptionCount As Integer

            Dim builder As New StringBuilder

            builder.Length = 0

            currentException = exception
            exceptionCount = 1

            ' Walks from the outermost exception inward through InnerException, numbering the
            ' blocks 1, 2, 3 in that order.
            Do While Not currentException Is Nothing
                builder.AppendLine()
                builder.AppendLine(String.Format("{0}) Exception Information", exceptionCount.ToString))
                builder.AppendLine(_textSeparator)
                builder.AppendLine(String.Format("Exception Type: {0}", currentException.GetType.FullName))
                ' リフレクションで情報を取得する
                Dim properies() As PropertyInfo = currentException.GetType.GetProperties
                ' Every public property of the runtime type is listed by name, so derived
                ' exception types add their own properties without special code; InnerException is
                ' skipped because the loop walks it, and StackTrace because it gets its own
                ' section below.
                For Each p As PropertyInfo In properies
                    '除外
                    If p.Name = "InnerException" OrElse p.Name = "StackTrace" Then
                        Continue For
                    End If
                    'その他の情報はここで取得する
                    If p.GetValue(currentException, Nothing) Is Nothing Then
                        ' A property whose value is Nothing is printed as the literal NULL rather
                        ' than left empty.
                        builder.AppendLine(String.Format("{0}: NULL", p.Name))
                    Else
                        builder.AppendLine(String.Format("{0}: {1}", p.Name, p.GetValue(currentException, Nothing)))
                    End If
                Next
                ' StackTrace is Nothing for an exception that was never thrown, and then the
                ' section is omitted.
                If currentException.StackTrace IsNot Nothing Then
                    builder.AppendLine()
                    builder.AppendLine("StackTrace Information")
                    builder.AppendLine(_textSeparator)
                    builder.AppendLine(currentException.StackTrace)
                End If

                ' Moves to the inner exception; the loop ends once this is Nothing.
                currentException = currentException.InnerException
                exceptionCount += 1
            Loop

            ' Turns CrLf into Lf and then every Lf into CrLf, so lone Lf breaks in messages or
            ' stack traces become uniform CrLf before the indentation replace relies on them.
            builder = builder.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
            Return builder.Replace(vbCrLf, vbCrLf & _indent).ToString
        End Function

    End Class

End Namespace
