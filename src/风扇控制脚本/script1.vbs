Function LEVEL(mylevel,temp)
LEVEL=mylevel
End Function
