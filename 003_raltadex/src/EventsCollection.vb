Imports raltadex.Layout
Imports raltadex.Strategies
Imports raltadex.Events
