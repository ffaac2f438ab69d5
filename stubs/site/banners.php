<!-- Stand-in for the channel site's banner panel. -->
<html><body>Banner: more channels every week.</body></html>
