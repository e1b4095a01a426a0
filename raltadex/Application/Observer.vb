' Lets an observer be told which application state item type changed.
Imports raltadex.Events
Imports raltadex.Layout

Namespace Application

Public Interface Observer


    Sub UpdateItem(ByVal T As ApplicationState.ItemType)


End Interface


End Namespace
