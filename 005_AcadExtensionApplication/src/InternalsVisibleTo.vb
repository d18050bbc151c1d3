' The modules of this part are Friend; the part's tests call their procedures directly.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("PartsTests")>
