' Stand-in for Sage Data Objects (SDO), the COM engine of Sage 50 Accounts, which is not here.
' This file holds the typed surface that EllaZo names (ISDOEngine, WorkSpace and the enums).
Namespace SdoEng

    Public Interface ISDOEngine
        ReadOnly Property Workspaces As Workspaces
        ReadOnly Property IsRegistered As Boolean
        Function Register(serialNumber As String, activationKey As String, product As String, vendor As String, version As Integer) As Boolean
    End Interface

    Public Class Workspaces
        Public Function Add(name As String) As WorkSpace
            Return New WorkSpace
        End Function
    End Class

    Public Class WorkSpace
    End Class

    Public Enum TransType
        sdoSI = 1
        sdoSC = 2
        sdoSR = 3
        sdoSA = 4
        sdoSP = 5
        sdoPI = 6
        sdoPC = 7
        sdoPP = 8
        sdoPA = 9
        sdoPR = 10
        sdoBR = 11
        sdoBP = 12
        sdoCP = 13
        sdoCR = 14
        sdoJD = 15
        sdoJC = 16
        sdoVP = 17
        sdoVR = 18
    End Enum

    Public Enum StockTransType
        sdoAI = 1
        sdoAO = 2
    End Enum

    Public Enum OrderStatusType
        sdoFullAlloc = 2
    End Enum

End Namespace
