<!-- Stand-in for the channel site's live sports page. -->
<html><body>Live sports: today's matches.</body></html>
