<html><head><meta charset="utf-8"><title>Ayuda: Secciones</title></head>
<body><h1>Secciones</h1>
<p>Las secciones agrupan los artículos en los botones de la pantalla táctil.</p>
<p>Nuevo crea una sección, Eliminar la quita del panel, Recuperar la devuelve y Buscar la muestra.</p>
</body></html>
