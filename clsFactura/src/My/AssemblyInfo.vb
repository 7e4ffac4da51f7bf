' Los módulos de estructuras del CFDI son Friend; jalsaRa lee con ellos el XML de las facturas de sus proveedores.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("jalsaRa")>
