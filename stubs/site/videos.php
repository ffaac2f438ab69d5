<!-- Stand-in for the channel site's videos and trailers page. -->
<html><body>Videos and trailers.</body></html>
