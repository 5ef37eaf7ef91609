' DesktopClients: no folder declares it. ImpactforACT.OpenAbout passes DesktopClients.Act2014 to the
' settings forms (frmAboutContactList, ...) as their DefaultPreference, which they only keep.
Friend Enum DesktopClients
    Act2014
End Enum
