<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("QueryDesigner.Tests")>
