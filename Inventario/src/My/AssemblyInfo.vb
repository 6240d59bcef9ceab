<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Inventario.Tests")>
