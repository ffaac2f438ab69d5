<!-- Stand-in for the channel site's download page. -->
<html><body>Download the newest Dorlavex TV.</body></html>
