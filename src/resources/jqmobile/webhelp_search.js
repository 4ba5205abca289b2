// Search page of Mobile Help (index.htm#search): lists the topics of search.json whose title or
// text holds every word typed into #textsearchid, as links in #searchResults.
$(function () {
	var topics = null;
	$.getJSON("search.json", function (data) { topics = data; });
	$("#textsearchid").on("keyup change", function () {
		var results = $("#searchResults").empty();
		var words = $.trim($(this).val()).toLowerCase().split(/\s+/);
		if (!topics || words[0] === "") {
			results.append($("<p>").text("Enter a search term in the above field"));
			return;
		}
		var found = $.grep(topics, function (topic) {
			var text = (topic.title + " " + topic.text).toLowerCase();
			return $.grep(words, function (word) { return text.indexOf(word) < 0; }).length === 0;
		});
		if (found.length === 0) {
			results.append($("<p>").text("No topics found."));
		}
		$.each(found, function (i, topic) {
			results.append($("<a>").attr("href", topic.href).attr("data-ajax", "false").text(topic.title));
		});
	});
});
