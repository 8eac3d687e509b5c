' Recuperar muestra los registros borrados con el mismo diálogo de búsqueda.
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("Recuperar")>
