''' <summary>
''' Made by SimConnect_Main.getSimConnectVersion once a SimConnect folder is found under the Windows
''' side-by-side store; on Windows it stands for the activation context of that SimConnect version.
''' Its caller uses nothing of it but its creation.
''' </summary>
Public Class SimConnect_ActivationContextHelper
End Class
