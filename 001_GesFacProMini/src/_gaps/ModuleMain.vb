Public Module ModuleMain
End Module
