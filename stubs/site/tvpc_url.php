<!-- Stand-in for the channel site's ad panel beside the player. -->
<html><body>Dorlavex TV: your channels, one click away.</body></html>
