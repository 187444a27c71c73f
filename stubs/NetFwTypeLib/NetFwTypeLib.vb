' Stand-in for the Windows firewall's COM type library NetFwTypeLib: only what wIP2Ban calls.
Public Interface INetFwPolicy2
    ReadOnly Property Rules As INetFwRules
End Interface

Public Interface INetFwRules
    Inherits IEnumerable
End Interface

Public Interface INetFwRule
    ReadOnly Property Name As String
End Interface
