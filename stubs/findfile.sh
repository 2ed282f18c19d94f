# Sourced by the host stand-ins (notepad, excel, pajek): sets sFile to the file that their arguments
# name, found as the program finds it under MONO_IOMAP=all: "\" is a folder separator, a drive such
# as c: is the folder of that name in the working folder, and a name that does not exist as written
# is matched ignoring case, folder by folder. sFile is empty when there is no such file.
sFile=$(printf "%s\n" "$*" | tr '\\' /)
# Otherwise the first file that the name matches as a pattern in which each letter is either case
[ -e "$sFile" ] || sFile=$(IFS=; for sFound in $(printf "%s\n" "$sFile" | awk '{ for (i = 1; i <= length($0); i++) { c = substr($0, i, 1)
	s = s (c ~ /[A-Za-z]/ ? "[" tolower(c) toupper(c) "]" : c ~ /[[*?]/ ? "[" c "]" : c) } print s }'); do [ -e "$sFound" ] && printf "%s\n" "$sFound" && break; done)
