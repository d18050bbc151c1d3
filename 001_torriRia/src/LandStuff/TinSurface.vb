' Declares the LandStuff namespace holding an empty TinSurface class with no members.
Namespace LandStuff
Class TinSurface

End Class
End Namespace
