' Finds where the application keeps its data and appends timestamped exception or SQL text to log
' files beside the executable, one file per day.
Imports System.IO
Imports Microsoft.VisualBasic.ApplicationServices

Namespace My
    Module Utils
        ''' <summary>
        ''' No return type is declared, so callers get an Object that holds the path string.
        ''' </summary>
        Public Function GetDataDirectory()
            If My.Application.IsNetworkDeployed Then
                Return DeploymentDataDirectory()
            Else
                Return My.Application.Info.DirectoryPath
            End If
        End Function

        ' Apart from GetDataDirectory, so that the ClickOnce type (which Mono's System.Deployment
        ' lacks) is loaded only when network deployed.
        Private Function DeploymentDataDirectory() As String
            Return System.Deployment.Application.ApplicationDeployment.CurrentDeployment.DataDirectory
        End Function

        Public Sub ExceptionLog(ex As Exception)
            Dim exceptionLogFileName As String = My.Application.Info.DirectoryPath & String.Format("\ExceptionLog_{0:dd-MMM-yyyy}.txt", Date.Today)
            ' AppendAllText creates the file if it is missing, so the first entry of a day starts
            ' that day's file.
            File.AppendAllText(exceptionLogFileName, String.Format("{0:dd-MMM-yyyy HH:mm:ss}: {1}{2}{3}{4}", Date.Now, Environment.NewLine, ex.Message, Environment.NewLine, ex.StackTrace))
        End Sub

        Public Sub SqlError(sql As String)
            Dim sqlErrorLogFileName As String = My.Application.Info.DirectoryPath & String.Format("\SqlInsertErrorLog_{0:dd-MMM-yyyy}.txt", Date.Today)
            ' The newline follows the SQL, so each entry stays on one line unless the SQL itself
            ' contains line breaks.
            File.AppendAllText(sqlErrorLogFileName, String.Format("{0:dd-MMM-yyyy HH:mm:ss}: {1}{2}", Date.Now, sql, Environment.NewLine))
        End Sub
    End Module
End Namespace
