<!-- Stand-in for the channel site's extras page. -->
<html><body>Extras.</body></html>
