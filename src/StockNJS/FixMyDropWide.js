// Widens drop-down lists on other pages of the module; nothing on the uniform request list calls into it.
